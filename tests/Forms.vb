' Test helper: reaching a form's own handlers, fields and controls as the user's clicks reach them.
Imports System.Reflection
Imports System.Windows.Forms

Public Module Forms
    ''' <summary>Calls a (private) method of target or of a form it derives from; a handler named
    ''' without arguments gets (Nothing, EventArgs.Empty) as a click gives it.</summary>
    Public Function Run(target As Object, method As String, ParamArray args As Object()) As Object
        Dim t = target.GetType()
        Dim m As MethodInfo = Nothing
        Do While m Is Nothing
            m = t.GetMethod(method, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            t = t.BaseType
        Loop
        If args.Length = 0 AndAlso m.GetParameters().Length = 2 Then args = {Nothing, EventArgs.Empty}
        Try
            Return m.Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>A field of target, or its property (WithEvents fields are properties).</summary>
    Public Function Field(target As Object, name As String) As Object
        Const all = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
        Dim f = target.GetType().GetField(name, all)
        Return If(f IsNot Nothing, f.GetValue(target), target.GetType().GetProperty(name, all).GetValue(target))
    End Function

    Public Function Ctl(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function
End Module
