''' <summary>
''' Shared base window for the drawing tools; derived forms override Go開始繪製 and ShowPicture,
''' which do nothing here, and may override ExitSub.
''' </summary>
Public Class frmBase

    ''' <summary>
    ''' Backing field for InitFlage; Load resets it to False, and nothing in this class sets it
    ''' True.
    ''' </summary>
    Dim bInitFlage As Boolean

    Public Sub New()
        MyBase.New()
        ' The UI culture is set before InitializeComponent so the designer's localized resources
        ' load in that language; an empty LanguageID keeps the thread's current culture.
        If LanguageID <> "" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(LanguageID)
        End If

        ' This call is required by the
        ' designer.
        InitializeComponent()

        ' Add any initialization after the
        ' InitializeComponent() call.

    End Sub


    Private Sub frmBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load clears the flag, fills the title and the saved CorelDraw choice, and only then
        ' calls ShowPicture, so derived forms see initialized controls.
        InitFlage = False
        Me.Text = SoftTitle
        Comb_CorelVer.Text = My.Settings.CorelVer

        Call ShowPicture()

    End Sub

    ''' <summary>
    ''' Any close, by button or window frame, brings the main window back and stores the combo text
    ''' in the settings for the next Load.
    ''' </summary>
    Private Sub frmbase_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        A000_IconMain.Show()

        My.Settings.CorelVer = Comb_CorelVer.Text ''暫存-CorelDraw Version Select
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Call ExitSub()
    End Sub

    ''' <summary>
    ''' Derived overrides that skip the base call must close the form themselves; closing here also
    ''' runs FormClosing, which shows the main window again and saves the setting.
    ''' </summary>
    Public Overridable Sub ExitSub()
        A000_IconMain.Show()
        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call Go開始繪製()
    End Sub

    ''' <summary>
    ''' 按下開始繪製按鈕,開始所選圖案的繪製
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub Go開始繪製()

    End Sub

    ''' <summary>
    ''' Not called anywhere in this class.
    ''' </summary>
    Public Overridable Sub EndGo()

    End Sub
    Public Overridable Sub ShowPicture()

    End Sub
    Public Property InitFlage() As Boolean
        Get
            Return bInitFlage
        End Get
        Set(ByVal Value As Boolean)
            bInitFlage = Value
        End Set
    End Property

    Private Sub Comb_CorelVer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comb_CorelVer.Click

    End Sub

    ''' <summary>
    ''' Maps the displayed name to the string stored in CorelVer, e.g. "CorelDraw X4" gives
    ''' "CorelDRAW.Application.14". 2018, 2019 and any unlisted or typed text give the unnumbered
    ''' "CorelDRAW.Application". Running on LostFocus covers text typed rather than picked.
    ''' </summary>
    Private Sub Comb_CorelVer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comb_CorelVer.LostFocus

        Select Case Comb_CorelVer.Text
            Case "CorelDraw 12"
                CorelVer = "CorelDRAW.Application.12"
            Case "CorelDraw X3"
                CorelVer = "CorelDRAW.Application.13"
            Case "CorelDraw X4"
                CorelVer = "CorelDRAW.Application.14"
            Case "CorelDraw X5"
                CorelVer = "CorelDRAW.Application.15"
            Case "CorelDraw X8"
                CorelVer = "CorelDRAW.Application.18"
            Case "CorelDraw 2018"
                CorelVer = "CorelDRAW.Application"
            Case "CorelDraw 2019"
                CorelVer = "CorelDRAW.Application"
            Case Else
                CorelVer = "CorelDRAW.Application"

        End Select
    End Sub

    ''' <summary>
    ''' Same mapping as the LostFocus handler; both lists must be edited together.
    ''' </summary>
    Private Sub Comb_CorelVer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comb_CorelVer.SelectedIndexChanged
        Select Case Comb_CorelVer.Text
            Case "CorelDraw 12"
                CorelVer = "CorelDRAW.Application.12"
            Case "CorelDraw X3"
                CorelVer = "CorelDRAW.Application.13"
            Case "CorelDraw X4"
                CorelVer = "CorelDRAW.Application.14"
            Case "CorelDraw X5"
                CorelVer = "CorelDRAW.Application.15"
            Case "CorelDraw X8"
                CorelVer = "CorelDRAW.Application.18"
            Case "CorelDraw 2018"
                CorelVer = "CorelDRAW.Application"
            Case "CorelDraw 2019"
                CorelVer = "CorelDRAW.Application"
            Case Else
                CorelVer = "CorelDRAW.Application"

        End Select
    End Sub

    Private Sub RadioButtonA4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonA4.CheckedChanged
        ' sender is used late-bound, so .checked is resolved at run time; the paper depth box is
        ' editable only while A4 is checked.
        If sender.checked = True Then
            Tex_PaperDepthA.Enabled = True
        Else
            Tex_PaperDepthA.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Click applies the same rule as CheckedChanged.
    ''' </summary>
    Private Overloads Sub RadioButtonA4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonA4.Click
        If sender.checked = True Then
            Tex_PaperDepthA.Enabled = True
        Else
            Tex_PaperDepthA.Enabled = False
        End If
    End Sub
End Class
