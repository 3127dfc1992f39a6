' Stands in for the CAD host's library (OblanorUILib): the host's Lua engine, here the MoonSharp
' interpreter. One interpreter state runs the machine's scripts (Scripts\SetUp.lua); globals are
' named with dots through tables, as "STU.HEAD".
Imports System.IO
Imports MoonSharp.Interpreter

Partial Public Module OblanorInterface

    Private m_Lua As New Script()

    ''' <summary>
    ''' Runs a Lua file in the interpreter; False (logged when bLogErrors) when it is missing or
    ''' fails.
    ''' </summary>
    Public Function OblanorLuaExecFile(ByVal sPath As String, ByVal bLogErrors As Boolean) As Boolean
        Try
            Dim sFile As String = HostPath(sPath)
            m_Lua.DoString(File.ReadAllText(sFile), Nothing, sFile)
            Return True
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is InterpreterException OrElse
                                   TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException
            If bLogErrors Then OblanorOutLog("Lua: " & If(TryCast(ex, InterpreterException)?.DecoratedMessage, ex.Message))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The value of global sName; a dotted name walks tables. Nil when a part is missing.
    ''' </summary>
    Private Function LuaGet(ByVal sName As String) As DynValue
        Dim value As DynValue = DynValue.NewTable(m_Lua.Globals)
        For Each sPart As String In sName.Split("."c)
            If value.Type <> DataType.Table Then Return DynValue.Nil
            value = value.Table.Get(sPart)
        Next
        Return value
    End Function

    ''' <summary>
    ''' Sets global sName, making the tables of a dotted name where they are missing.
    ''' </summary>
    Private Sub LuaSet(ByVal sName As String, ByVal value As DynValue)
        Dim parts() As String = sName.Split("."c)
        Dim table As Table = m_Lua.Globals
        For i As Integer = 0 To parts.Length - 2
            Dim inner As DynValue = table.Get(parts(i))
            If inner.Type <> DataType.Table Then
                inner = DynValue.NewTable(m_Lua)
                table.Set(parts(i), inner)
            End If
            table = inner.Table
        Next
        table.Set(parts(parts.Length - 1), value)
    End Sub

    Public Function OblanorLuaExistsFunction(ByVal sName As String) As Boolean
        Return LuaGet(sName).Type = DataType.Function
    End Function

    ''' <summary>
    ''' Calls Lua function sName without arguments; False when it is missing or fails.
    ''' </summary>
    Public Function OblanorLuaCallFunction(ByVal sName As String) As Boolean
        Dim fn As DynValue = LuaGet(sName)
        If fn.Type <> DataType.Function Then Return False
        Try
            m_Lua.Call(fn)
            Return True
        Catch ex As InterpreterException
            OblanorOutLog("Lua: " & ex.DecoratedMessage)
            Return False
        End Try
    End Function

    Public Function OblanorLuaGetGlobBoolVar(ByVal sName As String, ByRef bValue As Boolean) As Boolean
        Dim value As DynValue = LuaGet(sName)
        If value.Type <> DataType.Boolean Then Return False
        bValue = value.Boolean
        Return True
    End Function

    Public Function OblanorLuaGetGlobIntVar(ByVal sName As String, ByRef nValue As Integer) As Boolean
        Dim value As DynValue = LuaGet(sName)
        If value.Type <> DataType.Number Then Return False
        nValue = CInt(Math.Round(value.Number))
        Return True
    End Function

    Public Function OblanorLuaGetGlobStringVar(ByVal sName As String, ByRef sValue As String) As Boolean
        Dim value As DynValue = LuaGet(sName)
        If value.Type <> DataType.String AndAlso value.Type <> DataType.Number Then Return False
        sValue = value.CastToString()
        Return True
    End Function

    Public Function OblanorLuaSetGlobIntVar(ByVal sName As String, ByVal nValue As Integer) As Boolean
        LuaSet(sName, DynValue.NewNumber(nValue))
        Return True
    End Function

    Public Function OblanorLuaSetGlobStringVar(ByVal sName As String, ByVal sValue As String) As Boolean
        LuaSet(sName, If(sValue Is Nothing, DynValue.Nil, DynValue.NewString(sValue)))
        Return True
    End Function

    ''' <summary>
    ''' Removes global sName (a whole table such as "STU" with everything in it).
    ''' </summary>
    Public Function OblanorLuaResetGlobVar(ByVal sName As String) As Boolean
        LuaSet(sName, DynValue.Nil)
        Return True
    End Function

    ''' <summary>
    ''' Evaluates a numeric Lua expression such as "2*(3+4)"; False when it is not one.
    ''' </summary>
    Public Function OblanorLuaEvalNumExpr(ByVal sExpr As String, ByRef dValue As Double) As Boolean
        If String.IsNullOrWhiteSpace(sExpr) Then Return False
        Try
            Dim value As DynValue = m_Lua.DoString("return " & sExpr)
            If value.Type <> DataType.Number Then Return False
            dValue = value.Number
            Return True
        Catch ex As InterpreterException
            Return False
        End Try
    End Function

End Module
