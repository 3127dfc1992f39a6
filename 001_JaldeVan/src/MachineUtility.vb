' Builds the lists of machining families and tool families a machine offers by reading integer
' keys from the [Machinings] and [Tools] sections of that machine's INI file. It also asks the
' user to confirm that the machines folder exists. A family is added only when its key reads
' nonzero, and a missing key counts as 0. A material type kept in shared fields of other classes
' decides the order of the saw and drill entries and, for tools, which mill variants appear. The
' advanced machining families also need EnableAdvMachinings to be True at the moment
' ReadMachiningFamilies runs, because the flag is read only then.
Imports System.Windows
Imports OblanorUILib

Public Module MachineUtility

    ''' <summary>
    ''' False until CurrentMachine.InitCurrentMachine reads [Machinings] EnableAdvMachinings of the
    ''' machine file, so the advanced families stay out of the list unless that key enables them.
    ''' </summary>
    Private m_bEnableAdvMachinings As Boolean = False

    ''' <summary>
    ''' Changing this affects only later calls to ReadMachiningFamilies; arrays already returned
    ''' keep the entries they were built with.
    ''' </summary>
    Public Property EnableAdvMachinings As Boolean
        Get
            Return m_bEnableAdvMachinings
        End Get

        Set(value As Boolean)
            m_bEnableAdvMachinings = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the families in a fixed order: probing first, then sawing and drilling in an order
    ''' that depends on the material, then the others, with waterjetting last. Display names come
    ''' from localized message ids. An empty array results when no key in the section reads nonzero.
    ''' </summary>
    Public Function ReadMachiningFamilies(ByVal sMachineIniPath$) As MachiningsType()
        Dim MachFam As New List(Of MachiningsType)
        ' The Integer result is used as a condition, so any nonzero value counts as enabled:
        ' "Probing=2" adds the family just as "Probing=1" does, and "Probing=0" or no key leaves
        ' it out.
        If GenInterface.GetPrivateProfileInt("Machinings", "Probing", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.PROBING, .Name = OblanorInterface.OblanorMsg(31220)}) 'MCH_MY_PROBING = &H400000
        End If
        ' Both keys are read for every material, so the set of families is the same either way.
        ' Only the order changes: for stone, sawing is listed before drilling, and for any other
        ' material drilling comes first.
        If MachiningTreeViewItem.m_MatType = MaterialType.STONE Then
            If GenInterface.GetPrivateProfileInt("Machinings", "Sawing", 0, sMachineIniPath) Then
                MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.SAWING, .Name = OblanorInterface.OblanorMsg(31202)}) 'MCH_MY_SAWING = &H400
            End If
            If GenInterface.GetPrivateProfileInt("Machinings", "Drilling", 0, sMachineIniPath) Then
                MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.DRILLING, .Name = OblanorInterface.OblanorMsg(31201)}) 'MCH_MY_DRILLING = &H200
            End If
        Else
            If GenInterface.GetPrivateProfileInt("Machinings", "Drilling", 0, sMachineIniPath) Then
                MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.DRILLING, .Name = OblanorInterface.OblanorMsg(31201)}) 'MCH_MY_DRILLING = &H200
            End If
            If GenInterface.GetPrivateProfileInt("Machinings", "Sawing", 0, sMachineIniPath) Then
                MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.SAWING, .Name = OblanorInterface.OblanorMsg(31202)}) 'MCH_MY_SAWING = &H400
            End If
        End If
        ' From here on the order no longer depends on the material.
        If GenInterface.GetPrivateProfileInt("Machinings", "Milling", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.MILLING, .Name = OblanorInterface.OblanorMsg(31203)}) 'MCH_MY_MILLING = &H800
        End If
        If GenInterface.GetPrivateProfileInt("Machinings", "Pocketing", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.POCKETING, .Name = OblanorInterface.OblanorMsg(31204)}) 'MCH_MY_POCKETING = &H1000
        End If
        If GenInterface.GetPrivateProfileInt("Machinings", "Mortising", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.MORTISING, .Name = OblanorInterface.OblanorMsg(31205)}) 'MCH_MY_MORTISING = &H2000
        End If
        If GenInterface.GetPrivateProfileInt("Machinings", "SawRoughing", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.SAW_ROUGHING, .Name = OblanorInterface.OblanorMsg(31206)}) 'MCH_MY_SAW_ROUGHING = &H4000
        End If
        If GenInterface.GetPrivateProfileInt("Machinings", "SawFinishing", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.SAW_FINISHING, .Name = OblanorInterface.OblanorMsg(31207)}) 'MCH_MY_SAW_FINISHING = &H8000
        End If
        If GenInterface.GetPrivateProfileInt("Machinings", "GenMachining", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.GENERICMACH, .Name = OblanorInterface.OblanorMsg(31208)}) 'MCH_MY_GENERICMACH = &H10000
        End If
        If GenInterface.GetPrivateProfileInt("Machinings", "Chiseling", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.CHISELING, .Name = OblanorInterface.OblanorMsg(31209)}) 'MCH_MY_CHISELING = &H20000
        End If
        ' AndAlso skips reading the key while the advanced flag is False, so "SurfRoughing=1" in
        ' the file has no effect then. The next two families follow the same rule.
        If m_bEnableAdvMachinings AndAlso GenInterface.GetPrivateProfileInt("Machinings", "SurfRoughing", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.SURF_ROUGHING, .Name = OblanorInterface.OblanorMsg(31212)}) 'MCH_MY_SURF_ROUGHING = &H40000
        End If
        If m_bEnableAdvMachinings AndAlso GenInterface.GetPrivateProfileInt("Machinings", "SurfFinishing", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.SURF_FINISHING, .Name = OblanorInterface.OblanorMsg(31211)}) 'MCH_MY_SURF_FINISHING = &H80000
        End If
        If m_bEnableAdvMachinings AndAlso GenInterface.GetPrivateProfileInt("Machinings", "5AxMilling", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.AX5_MILLING, .Name = OblanorInterface.OblanorMsg(31213)}) 'MCH_MY_5AX_MILLING = &H200000
        End If
        ' Waterjetting depends only on its own key, not on the advanced flag, and is always the
        ' last entry when present.
        If GenInterface.GetPrivateProfileInt("Machinings", "Waterjetting", 0, sMachineIniPath) Then
            MachFam.Add(New MachiningsType() With {.Id = OblanorInterface.MCH_MY.WATERJET, .Name = OblanorInterface.OblanorMsg(31210)}) 'MCH_MY_WATERJET = &H100000
        End If

        Return MachFam.ToArray
    End Function

    '---------------------------------------------------------------------------------------------------
    Public Function VerifyMachinesDir(ByVal sMachinesDirPath As String) As Boolean

        ' A null, empty or whitespace-only path returns False at once, and no prompt is shown.
        If String.IsNullOrWhiteSpace(sMachinesDirPath) Then
            Return False
        End If

        Return RecursiveVerifyMachinesDir(sMachinesDirPath)

    End Function

    '---------------------------------------------------------------------------------------------------
    Private Function RecursiveVerifyMachinesDir(ByVal sMachinesDirPath As String) As Boolean

        'controllo se esiste la cartella
        If IO.Directory.Exists(sMachinesDirPath) Then
            ' The method returns True as soon as the folder exists, either on the first check or
            ' after the user answers Yes. Each Yes runs the whole check again as a nested call, so
            ' the error prompt repeats until the folder appears or the user answers No.
            Return True 'esiste
        Else
            'non esiste
            If MessageBox.Show(String.Format(OblanorInterface.OblanorMsg(8113) + Environment.NewLine +
                                             OblanorInterface.OblanorMsg(8114),
                                             sMachinesDirPath), OblanorInterface.OblanorMsg(15001),
                               MessageBoxButton.YesNo,
                               MessageBoxImage.Error) = MessageBoxResult.Yes Then

                'ripeto la verifica
                Return RecursiveVerifyMachinesDir(sMachinesDirPath)
            Else
                ' Answering No ends the retries, and the caller gets False while the folder is
                ' still missing.
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Follows the same pattern as ReadMachiningFamilies for the [Tools] section. Here, however,
    ''' the material comes from the shared field on ToolDbWindowVM rather than the one
    ''' ReadMachiningFamilies uses, so the two lists can follow different material settings.
    ''' </summary>
    Public Function ReadToolFamilies(ByVal sMachineIniPath$) As ToolsFamily()
        Dim ToolsFam As New List(Of ToolsFamily)

        ' Probe is listed first whenever its key is nonzero, whatever the material.
        If GenInterface.GetPrivateProfileInt("Tools", "Probe", 0, sMachineIniPath) Then
            ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.PRB, OblanorInterface.OblanorMsg(31011))) 'MCH_TF_PRB = &H8000
        End If


        ' Both keys are read for every material. Only the order changes: saw blade first for
        ' stone, drill bit first for any other material.
        If ToolDbWindowVM.m_MatType = MaterialType.STONE Then
            If GenInterface.GetPrivateProfileInt("Tools", "Sawblade", 0, sMachineIniPath) Then
                ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.SAWBLADE, OblanorInterface.OblanorMsg(31002))) 'MCH_TF_SAWBLADE = &H200
            End If
            If GenInterface.GetPrivateProfileInt("Tools", "Drillbit", 0, sMachineIniPath) Then
                ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.DRILLBIT, OblanorInterface.OblanorMsg(31001))) 'MCH_TF_DRILLBIT = &H100
            End If
        Else
            If GenInterface.GetPrivateProfileInt("Tools", "Drillbit", 0, sMachineIniPath) Then
                ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.DRILLBIT, OblanorInterface.OblanorMsg(31001))) 'MCH_TF_DRILLBIT = &H100
            End If
            If GenInterface.GetPrivateProfileInt("Tools", "Sawblade", 0, sMachineIniPath) Then
                ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.SAWBLADE, OblanorInterface.OblanorMsg(31002))) 'MCH_TF_SAWBLADE = &H200
            End If
        End If

        ' For stone, up to three entries share the MILL id and differ only in name (the Mill,
        ' CupWheel and PolishingWheel keys). Id alone therefore does not identify an entry. For
        ' other materials the CupWheel and PolishingWheel keys are not read at all.
        If ToolDbWindowVM.m_MatType = MaterialType.STONE Then
            If GenInterface.GetPrivateProfileInt("Tools", "Mill", 0, sMachineIniPath) Then
                ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.MILL, OblanorInterface.OblanorMsg(31003))) 'MCH_TF_MILL = &H400
            End If
            If GenInterface.GetPrivateProfileInt("Tools", "CupWheel", 0, sMachineIniPath) Then
                ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.MILL, OblanorInterface.OblanorMsg(90754))) 'MCH_TF_MILL = &H400
            End If
            If GenInterface.GetPrivateProfileInt("Tools", "PolishingWheel", 0, sMachineIniPath) Then
                ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.MILL, OblanorInterface.OblanorMsg(90756))) 'MCH_TF_MILL = &H400
            End If
        Else
            If GenInterface.GetPrivateProfileInt("Tools", "Mill", 0, sMachineIniPath) Then
                ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.MILL, OblanorInterface.OblanorMsg(31003))) 'MCH_TF_MILL = &H400
            End If
        End If

        ' The remaining families are added in the same order for every material, and waterjet
        ' comes last when enabled.
        If GenInterface.GetPrivateProfileInt("Tools", "Mortise", 0, sMachineIniPath) Then
            ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.MORTISE, OblanorInterface.OblanorMsg(31004))) 'MCH_TF_MORTISE = &H800
        End If
        If GenInterface.GetPrivateProfileInt("Tools", "Chisel", 0, sMachineIniPath) Then
            ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.CHISEL, OblanorInterface.OblanorMsg(31009))) 'MCH_TF_CHISEL = &H1000
        End If
        If GenInterface.GetPrivateProfileInt("Tools", "Compo", 0, sMachineIniPath) Then
            ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.COMPO, OblanorInterface.OblanorMsg(31005))) 'MCH_TF_COMPO = &H4000
        End If
        If GenInterface.GetPrivateProfileInt("Tools", "Waterjet", 0, sMachineIniPath) Then
            ToolsFam.Add(New ToolsFamily(OblanorInterface.MCH_TF.WATERJET, OblanorInterface.OblanorMsg(31010))) 'MCH_TF_WATERJET = &H2000
        End If

        Return ToolsFam.ToArray
    End Function

    ''' <summary>
    ''' Pairs a machining family id with its localized display name for the list that
    ''' ReadMachiningFamilies returns. It derives from VMBase so it can act as a bound view model.
    ''' </summary>
    Public Class MachiningsType
        Inherits VMBase

        ''' <summary>
        ''' Id is a public field, not a property, and ReadMachiningFamilies fills it through an
        ''' object initializer.
        ''' </summary>
        Public Id As OblanorInterface.MCH_MY

        Private m_Name As String
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Pairs a tool family id with its display name. Both values are set only by the constructor
    ''' and exposed read-only, so an instance cannot change after ReadToolFamilies builds it.
    ''' </summary>
    Public Class ToolsFamily

        Private m_Id As OblanorInterface.MCH_TF
        Public ReadOnly Property Id As OblanorInterface.MCH_TF
            Get
                Return m_Id
            End Get
        End Property

        Private m_Name As String
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        Public Sub New(ByVal nFamilyId As OblanorInterface.MCH_TF, ByVal sFamilyName As String)
            m_Id = nFamilyId
            m_Name = sFamilyName
        End Sub

    End Class

End Module
