' Stands in for the CAD host's library (OblanorUILib): the host's project controller. It works
' on the project of the current scene context and keeps it in a plain project file. A call that
' asks for a dialog shows a Windows Forms open or save file dialog in the folder passed and goes on
' with the chosen file; cancel fails it.
Imports System.IO

''' <summary>The project file's save type, recorded in the file.</summary>
Public Enum NGE
    STANDARD = 2
End Enum

Public Class Controller

    ''' <summary>The file of the current project, empty when it has none.</summary>
    Public Function GetCurrFile() As String
        Return OblanorInterface.CurrDocument.FileName
    End Function

    ''' <summary>Empties the current project.</summary>
    Public Function NewProject(ByVal bAskSave As Boolean) As Boolean
        OblanorInterface.CurrDocument.Clear()
        Return True
    End Function

    Public Function OpenProject(ByVal sFile As String, ByVal bDialog As Boolean) As Boolean
        If bDialog Then sFile = AskFile(sFile, False)
        Return IsFile(sFile) AndAlso OblanorInterface.CurrDocument.Load(sFile, True)
    End Function

    Public Function SaveProject(ByVal nType As NGE) As Boolean
        Dim doc As Document = OblanorInterface.CurrDocument
        Return doc.FileName.Length > 0 AndAlso doc.Save(doc.FileName, nType)
    End Function

    ''' <summary>Saves the project to sFile, which becomes its file.</summary>
    Public Function SaveAsProject(ByVal sFile As String, ByVal nType As NGE) As Boolean
        If String.IsNullOrWhiteSpace(sFile) OrElse sFile.EndsWith("\") OrElse Directory.Exists(HostPath(sFile)) Then sFile = AskFile(sFile, True)
        If sFile Is Nothing Then Return False
        Dim doc As Document = OblanorInterface.CurrDocument
        If Not doc.Save(sFile, nType) Then Return False
        doc.FileName = sFile
        Return True
    End Function

    ''' <summary>Adds the content of project file sFile to the current project.</summary>
    Public Function InsertProject(ByVal sFile As String, ByVal bDialog As Boolean) As Boolean
        If bDialog Then sFile = AskFile(sFile, False)
        Return IsFile(sFile) AndAlso OblanorInterface.CurrDocument.Load(sFile, False)
    End Function

    ''' <summary>Imports file sFile, a project file, into the current project.</summary>
    Public Function ImportProject(ByVal sFile As String, ByVal bDialog As Boolean) As Boolean
        Return InsertProject(sFile, bDialog)
    End Function

    ''' <summary>Writes the current project to sFile, leaving its own file as it is.</summary>
    Public Function ExportProject(ByVal sFile As String, ByVal bDialog As Boolean) As Boolean
        Return Not String.IsNullOrWhiteSpace(sFile) AndAlso OblanorInterface.CurrDocument.Save(sFile, NGE.STANDARD)
    End Function

    ''' <summary>Runs script file sFile in the host's Lua engine.</summary>
    Public Function Exec(ByVal sFile As String, ByVal bDialog As Boolean) As Boolean
        If bDialog Then sFile = AskFile(sFile, False)
        Return IsFile(sFile) AndAlso OblanorInterface.OblanorLuaExecFile(sFile, True)
    End Function

    ''' <summary>The file chosen in an open (else save) file dialog shown in folder sDir; Nothing on cancel.</summary>
    Private Shared Function AskFile(ByVal sDir As String, ByVal bSave As Boolean) As String
        Using dlg As Windows.Forms.FileDialog = If(bSave, New Windows.Forms.SaveFileDialog(), CType(New Windows.Forms.OpenFileDialog(), Windows.Forms.FileDialog))
            dlg.InitialDirectory = HostPath(sDir)
            Return If(dlg.ShowDialog() = Windows.Forms.DialogResult.OK, dlg.FileName, Nothing)
        End Using
    End Function

    Private Shared Function IsFile(ByVal sFile As String) As Boolean
        Return Not String.IsNullOrWhiteSpace(sFile) AndAlso File.Exists(HostPath(sFile))
    End Function

End Class
