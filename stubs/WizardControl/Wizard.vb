' Stand-in for the "WizardControl" wizard library (not the real thing), as 011 uses it.
' A Wizard shows a welcome page (number 0), its WizardPages (1..n, in Controls.Add order) and a
' summary page (n+1), with Back / Next / Cancel buttons; Next becomes Finish on the summary page.
' Finish sets the hosting form's DialogResult to OK, Cancel sets it to Cancel.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.WizardControl

    Public Class WizardPageEventArgs
        Inherits EventArgs
        Private ReadOnly _page As WizardPage
        Public Sub New(ByVal page As WizardPage)
            _page = page
        End Sub
        Public ReadOnly Property Page As WizardPage
            Get
                Return _page
            End Get
        End Property
        ' How many pages Back goes from this page.
        Public Property BackSteps As Integer = 1
    End Class

    Public Class WizardPageValidateEventArgs
        Inherits EventArgs
        Private ReadOnly _page As WizardPage
        Public Sub New(ByVal page As WizardPage, ByVal nextPage As Integer)
            _page = page
            Me.NextPage = nextPage
        End Sub
        Public ReadOnly Property Page As WizardPage
            Get
                Return _page
            End Get
        End Property
        ' The number of the page Next goes to (0 = welcome, n+1 = summary); the current page's own
        ' number keeps the user on it.
        Public Property NextPage As Integer
    End Class

    Public Class WizardPageSummaryEventArgs
        Inherits EventArgs
        Public Property BackSteps As Integer = 1
    End Class

    Public Delegate Sub WizardPageEventHandler(ByVal sender As Object, ByVal e As WizardPageEventArgs)
    Public Delegate Sub WizardPageValidateEventHandler(ByVal sender As Object, ByVal e As WizardPageValidateEventArgs)
    Public Delegate Sub WizardPageSummaryEventHandler(ByVal sender As Object, ByVal e As WizardPageSummaryEventArgs)

    Public Class WizardPage
        Inherits Panel
        Private _heading As String = ""
        Private _description As String = ""
        Public Property Heading As String
            Get
                Return _heading
            End Get
            Set(ByVal value As String)
                _heading = If(value, "")
                Dim w As Wizard = TryCast(Parent, Wizard)
                If w IsNot Nothing Then w.UpdateView()
            End Set
        End Property
        Public Property Description As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                _description = If(value, "")
                Dim w As Wizard = TryCast(Parent, Wizard)
                If w IsNot Nothing Then w.UpdateView()
            End Set
        End Property
    End Class

    Public Class Wizard
        Inherits ContainerControl

        Private ReadOnly _pages As New List(Of WizardPage)
        Private ReadOnly _banner As New Panel()
        Private ReadOnly _bannerPicture As New PictureBox()
        Private ReadOnly _heading As New Label()
        Private ReadOnly _description As New Label()
        Private ReadOnly _special As New Panel()
        Private ReadOnly _specialPicture As New PictureBox()
        Private ReadOnly _specialHeading As New Label()
        Private ReadOnly _specialText As New Label()
        Private ReadOnly _back As New Button()
        Private ReadOnly _next As New Button()
        Private ReadOnly _cancel As New Button()
        Private ReadOnly _backSteps As New Dictionary(Of Integer, Integer)
        Private _current As Integer = -1
        Private _autoSize As Boolean
        Private _building As Boolean = True

        Private _title As String = ""
        Private _welcomeText As String = ""
        Private _welcomeHeading As String = "Welcome"
        Private _finishHeading As String = "Finish"
        Private _finishSuccess As String = ""
        Private _finishClose As String = ""
        Private _backText As String = "< Back"
        Private _nextText As String = "Next >"
        Private _finishText As String = "Finish"
        Private _cancelText As String = "Cancel"

        Public Event ValidatePage As WizardPageValidateEventHandler
        Public Event AfterPageDisplayed As WizardPageEventHandler
        Public Event BeforeSummaryPageDisplayed As WizardPageSummaryEventHandler

        Public Sub New()
            Size = New Size(497, 360)
            _banner.Dock = DockStyle.Top
            _banner.Height = 64
            _banner.BackColor = Color.White
            _bannerPicture.Dock = DockStyle.Right
            _bannerPicture.Width = 64
            _bannerPicture.SizeMode = PictureBoxSizeMode.Zoom
            _heading.Font = New Font(Font, FontStyle.Bold)
            _heading.SetBounds(12, 8, 400, 18)
            _description.SetBounds(24, 28, 390, 34)
            _banner.Controls.AddRange(New Control() {_heading, _description, _bannerPicture})
            _specialPicture.Dock = DockStyle.Left
            _specialPicture.Width = 160
            _specialPicture.SizeMode = PictureBoxSizeMode.Zoom
            _specialHeading.Font = New Font(Font.FontFamily, 12, FontStyle.Bold)
            _specialHeading.SetBounds(172, 16, 300, 40)
            _specialText.SetBounds(172, 64, 300, 200)
            _special.Controls.AddRange(New Control() {_specialHeading, _specialText, _specialPicture})
            _special.BackColor = Color.White
            AddHandler _back.Click, AddressOf BackClick
            AddHandler _next.Click, AddressOf NextClick
            AddHandler _cancel.Click, AddressOf CancelClick
            Controls.AddRange(New Control() {_banner, _special, _back, _next, _cancel})
            _building = False
        End Sub

        ' The designer sets AutoSize; the layout here is fixed, so the value is only kept.
        Public Overrides Property AutoSize As Boolean
            Get
                Return _autoSize
            End Get
            Set(ByVal value As Boolean)
                _autoSize = value
            End Set
        End Property

        Public Property BannerBitmap As Image
            Get
                Return _bannerPicture.Image
            End Get
            Set(ByVal value As Image)
                _bannerPicture.Image = value
            End Set
        End Property

        Public Property WelcomeBitmap As Image
            Get
                Return _specialPicture.Image
            End Get
            Set(ByVal value As Image)
                _specialPicture.Image = value
            End Set
        End Property

        Public Property Title As String
            Get
                Return _title
            End Get
            Set(ByVal value As String)
                _title = If(value, "")
                UpdateView()
            End Set
        End Property

        Public Property WelcomeText As String
            Get
                Return _welcomeText
            End Get
            Set(ByVal value As String)
                _welcomeText = If(value, "")
                UpdateView()
            End Set
        End Property

        Public Property WelcomeHeadingText As String
            Get
                Return _welcomeHeading
            End Get
            Set(ByVal value As String)
                _welcomeHeading = If(value, "")
                UpdateView()
            End Set
        End Property

        Public Property FinishHeadingText As String
            Get
                Return _finishHeading
            End Get
            Set(ByVal value As String)
                _finishHeading = If(value, "")
                UpdateView()
            End Set
        End Property

        Public Property FinishSuccessText As String
            Get
                Return _finishSuccess
            End Get
            Set(ByVal value As String)
                _finishSuccess = If(value, "")
                UpdateView()
            End Set
        End Property

        Public Property FinishCloseText As String
            Get
                Return _finishClose
            End Get
            Set(ByVal value As String)
                _finishClose = If(value, "")
                UpdateView()
            End Set
        End Property

        Public Property BackText As String
            Get
                Return _backText
            End Get
            Set(ByVal value As String)
                _backText = If(value, "")
                UpdateView()
            End Set
        End Property

        Public Property NextText As String
            Get
                Return _nextText
            End Get
            Set(ByVal value As String)
                _nextText = If(value, "")
                UpdateView()
            End Set
        End Property

        Public Property FinishText As String
            Get
                Return _finishText
            End Get
            Set(ByVal value As String)
                _finishText = If(value, "")
                UpdateView()
            End Set
        End Property

        Public Property CancelText As String
            Get
                Return _cancelText
            End Get
            Set(ByVal value As String)
                _cancelText = If(value, "")
                UpdateView()
            End Set
        End Property

        Private ReadOnly Property SummaryNumber As Integer
            Get
                Return _pages.Count + 1
            End Get
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim p As WizardPage = TryCast(e.Control, WizardPage)
            If p IsNot Nothing AndAlso Not _pages.Contains(p) Then
                _pages.Add(p)
                p.Visible = False
            End If
        End Sub

        Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            Dim p As WizardPage = TryCast(e.Control, WizardPage)
            If p IsNot Nothing Then _pages.Remove(p)
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If _current < 0 Then ShowPage(0)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            LayoutButtons()
        End Sub

        Private Sub LayoutButtons()
            If _building Then Return
            Dim y As Integer = ClientSize.Height - 32
            _cancel.SetBounds(ClientSize.Width - 85, y, 75, 24)
            _next.SetBounds(ClientSize.Width - 170, y, 75, 24)
            _back.SetBounds(ClientSize.Width - 250, y, 75, 24)
            _special.SetBounds(0, 0, ClientSize.Width, Math.Max(0, y - 8))
        End Sub

        ' Shows page number n: 0 the welcome page, 1..count the WizardPages, count+1 the summary.
        Private Sub ShowPage(ByVal n As Integer)
            n = Math.Max(0, Math.Min(n, SummaryNumber))
            _current = n
            For i As Integer = 0 To _pages.Count - 1
                _pages(i).Visible = (i = n - 1)
            Next
            LayoutButtons()
            If n > 0 AndAlso n < SummaryNumber Then
                _special.Visible = False
                _banner.Visible = True
                _pages(n - 1).BringToFront()
                UpdateView()
                Dim e As New WizardPageEventArgs(_pages(n - 1))
                RaiseEvent AfterPageDisplayed(Me, e)
                _backSteps(n) = e.BackSteps
            Else
                If n = SummaryNumber Then
                    Dim e As New WizardPageSummaryEventArgs()
                    RaiseEvent BeforeSummaryPageDisplayed(Me, e)
                    _backSteps(n) = e.BackSteps
                End If
                _banner.Visible = False
                _special.Visible = True
                _special.BringToFront()
                UpdateView()
            End If
        End Sub

        Friend Sub UpdateView()
            If _building Then Return
            _back.Text = _backText
            _cancel.Text = _cancelText
            _next.Text = If(_current = SummaryNumber, _finishText, _nextText)
            _back.Enabled = _current > 0
            If _current = 0 Then
                _specialHeading.Text = _welcomeHeading
                _specialText.Text = _welcomeText
            ElseIf _current = SummaryNumber Then
                _specialHeading.Text = _finishHeading
                _specialText.Text = _finishSuccess & If(_finishClose <> "", Environment.NewLine & _finishClose, "")
            ElseIf _current > 0 Then
                _heading.Text = _pages(_current - 1).Heading
                _description.Text = _pages(_current - 1).Description
            End If
        End Sub

        Private Sub BackClick(ByVal sender As Object, ByVal e As EventArgs)
            If _current <= 0 Then Return
            Dim steps As Integer = 1
            If _backSteps.ContainsKey(_current) Then steps = Math.Max(1, _backSteps(_current))
            ShowPage(Math.Max(0, _current - steps))
        End Sub

        Private Sub NextClick(ByVal sender As Object, ByVal e As EventArgs)
            If _current = SummaryNumber Then
                Close(DialogResult.OK)
                Return
            End If
            Dim target As Integer = _current + 1
            If _current > 0 Then
                Dim v As New WizardPageValidateEventArgs(_pages(_current - 1), target)
                RaiseEvent ValidatePage(Me, v)
                target = v.NextPage
            End If
            If target = _current Then Return
            ShowPage(target)
        End Sub

        Private Sub CancelClick(ByVal sender As Object, ByVal e As EventArgs)
            Close(DialogResult.Cancel)
        End Sub

        Private Sub Close(ByVal result As DialogResult)
            Dim f As Form = FindForm()
            If f IsNot Nothing Then f.DialogResult = result
        End Sub
    End Class

End Namespace
