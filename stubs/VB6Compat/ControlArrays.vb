' Stand-in for the control arrays of Microsoft.VisualBasic.Compatibility.VB6 (not the real
' library, which Mono lacks): RadioButtonArray and LabelArray as the upgraded forms of 015 use them.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' Empty in this stub, so no event handlers are attached to the array's controls. The library's
    ''' EndInit hooks up each control's events so that the array itself raises them.
    ''' </summary>
    Public MustInherit Class BaseControlArray
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _byIndex As New SortedDictionary(Of Short, Control)

        Protected Sub New()
        End Sub

        Protected Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Sub SetControl(ByVal o As Control, ByVal index As Short)
            _byIndex(index) = o
        End Sub

        Protected Function GetControl(ByVal index As Short) As Control
            Dim c As Control = Nothing
            If Not _byIndex.TryGetValue(index, c) Then Throw New IndexOutOfRangeException("Control array element " & index & " doesn't exist")
            Return c
        End Function
    End Class

    Public Class RadioButtonArray
        Inherits BaseControlArray

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Public Sub SetIndex(ByVal o As RadioButton, ByVal index As Short)
            SetControl(o, index)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As RadioButton
            Get
                Return CType(GetControl(index), RadioButton)
            End Get
        End Property
    End Class

    Public Class LabelArray
        Inherits BaseControlArray

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Public Sub SetIndex(ByVal o As Label, ByVal index As Short)
            SetControl(o, index)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As Label
            Get
                Return CType(GetControl(index), Label)
            End Get
        End Property
    End Class

End Namespace
