' Stand-in for the Integration Services tasks this project creates (Execute SQL, Script, Analysis Services
' DDL / processing), not the real thing: each task is its settings only; the stand-in engine runs none of them.
Imports System.Collections
Imports System.Collections.Generic

Namespace Global.Microsoft.SqlServer.Dts.Tasks.ExecuteSQLTask

    Public Class ExecuteSQLTask
        ''' <summary>Name or ID of the connection manager the statement runs on.</summary>
        Public Property Connection As String = ""
        ''' <summary>1 = direct input, 2 = file connection, 3 = variable.</summary>
        Public Property SqlStatementSourceType As Integer = 1
        Public Property SqlStatementSource As String = ""
        Public ReadOnly Property ParameterBindings As New ParameterBindings()
    End Class

    Public Class ParameterBinding
        Public Property DtsVariableName As String = ""
        Public Property DataType As Integer
        Public Property ParameterName As String = ""
    End Class

    Public Class ParameterBindings
        Implements IEnumerable
        Friend ReadOnly List As New List(Of ParameterBinding)

        Public Function Add() As ParameterBinding
            Dim b As New ParameterBinding()
            List.Add(b)
            Return b
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ParameterBinding
            Get
                Return List(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

End Namespace

Namespace Global.Microsoft.SqlServer.Dts.Tasks.ScriptTask

    Public Class ScriptTask
        Public Property ScriptProjectName As String = "ST_" & Guid.NewGuid().ToString("N")
        Public Property ScriptLanguage As String = ""
        ''' <summary>Comma-separated qualified variable names.</summary>
        Public Property ReadOnlyVariables As String = ""
        Public Property ReadWriteVariables As String = ""
        Public Property PreCompile As Boolean
        Public Property ScriptStorage As New Global.Microsoft.SqlServer.VSTAHosting.VSTAScriptProjectStorage()
    End Class

End Namespace

Namespace Global.Microsoft.SqlServer.VSTAHosting

    ''' <summary>Where a script task keeps its script project; this stand-in keeps no script.</summary>
    Public Class VSTAScriptProjectStorage
    End Class

End Namespace

Namespace Global.Microsoft.DataTransformationServices.Tasks.DTSProcessingTask

    ''' <summary>Analysis Services DDL task.</summary>
    Public Class ASExecuteDDLTask
        Public Property ConnectionName As String = ""
        ''' <summary>1 = direct input, 2 = variable, 3 = file connection.</summary>
        Public Property SourceType As Integer = 1
        Public Property Source As String = ""
    End Class

    ''' <summary>Analysis Services processing task.</summary>
    Public Class DTSProcessingTask
        Public Property ConnectionName As String = ""
        Public Property ProcessingCommands As String = ""
    End Class

End Namespace
