' Shows a custom message box and reports the user's choice as a DialogResult. The constructor
' builds the window from MsgBoxStyle values: it sets the button captions, the icon, whether the
' text box and warning checkbox appear, the size and the position. Each button handler maps its
' caption back to a result, sets closeIt and closes the window. FormClosing reads closeIt; if no
' button was clicked, it takes the result from the right button's caption.
Option Compare Text
Public Class dlg_msgbox
    ''' <summary>
    ''' Set by every button handler before closing, so FormClosing can tell a button close from any
    ''' other close.
    ''' </summary>
    Private closeIt As Boolean = False

    Public Sub New(ByVal header As String, _
                   ByVal label As String, _
                   ByVal data As String, _
                   ByVal iconStyle As MsgBoxStyle, _
                   Optional ByVal buttonStyle As MsgBoxStyle = MsgBoxStyle.OkOnly, _
                   Optional ByVal checkVisible As Boolean = False, _
                   Optional ByVal txtVisible As Boolean = False, _
                   Optional ByVal positionParent As Form = Nothing, _
                   Optional ByVal windowWidth As Integer = 325, _
                   Optional ByVal windowHeight As Integer = 175, _
                   Optional ByVal labelHeight As Integer = 45)

      InitializeComponent()
      'Titel und Labeltext setzen
      Text = header
      lbl.Text = label
      txt.Text = data
      ' Puts the caret at the start with nothing selected, so the data text does not appear
      ' highlighted.
      txt.Select(0, 0)
      'Optionales warning-Feld anzeigen oder nicht
      chk_warning.Visible = checkVisible
      'ckb zurückzetzen (bleibt sonst angeklickt)
      chk_warning.Checked = 0

      'Button-Konstellation festlegen 
      Select Case buttonStyle
        Case MsgBoxStyle.YesNo
          btn_abort.Visible = False
          btn_left.Text = "Yes"
          btn_right.Text = "No"
        ' Only the right button stays visible, and Enter presses it through AcceptButton.
        Case MsgBoxStyle.OkOnly
          btn_abort.Visible = False
          btn_left.Visible = False
          Me.AcceptButton = btn_right
          btn_right.Text = "OK"
        Case MsgBoxStyle.OkCancel
          btn_abort.Visible = False
          btn_left.Text = "OK"
          btn_right.Text = "Cancel"
        ' All three buttons stay visible here; btn_abort keeps its designer caption and returns
        ' Abort.
        Case MsgBoxStyle.AbortRetryIgnore
          btn_left.Text = "Retry"
          btn_right.Text = "Ignore"
        ' The captions "Ignore" and "Ignore All" make the click handlers return Ignore and No.
        ' They do not return Retry or Cancel.
        Case MsgBoxStyle.RetryCancel
          btn_left.Text = "Ignore"
          btn_right.Text = "Ignore All"
      End Select

      'Icon-Konstellation festlegen
      Select Case iconStyle
        Case MsgBoxStyle.Critical
          pic_1.Image = My.Resources.Win_Error
        Case MsgBoxStyle.Information
          pic_1.Image = My.Resources.Win_Info
        ' Exclamation, and any other style, leaves pic_1 with its designer image.
        Case MsgBoxStyle.Exclamation
      End Select

      'Dimensionen einstellen (die zuerst! noch unbekannten Werte sind außerhalb des Konstruktors sinnlos)
      If txtVisible = False Then
        txt.Visible = False
        pnl_top.RowStyles(1).SizeType = SizeType.Absolute
        pnl_top.RowStyles(1).Height = 0
      Else
        pnl_top.RowStyles(0).SizeType = SizeType.Absolute
        pnl_top.RowStyles(0).Height = labelHeight
      End If

      Me.Size = New Size(windowWidth, windowHeight)

      'Location setzen
      If Not IsNothing(positionParent) Then
        ' Example: a parent at X 100, 600 wide, with a 325-wide dialog gives 100 + 300 - 162.5 =
        ' 237.5, which becomes 238 when converted to Integer.
        Me.Location = New Point _
                      (positionParent.Location.X + positionParent.Width / 2 - Me.Width / 2, _
                       positionParent.Location.Y + positionParent.Height / 2 - Me.Height / 2)
      Else
        Me.StartPosition = FormStartPosition.CenterScreen
      End If

    End Sub

    Private Sub dlg_msgbox_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
      ' Focus goes to the leftmost visible button: abort, then left, then right.
      If btn_abort.Visible = True Then btn_abort.Select() Else _
      If btn_left.Visible = True Then btn_left.Select() Else btn_right.Select()
      Me.TopMost = True
      ' Processes pending messages so the dialog is drawn at once.
      My.Application.DoEvents()
    End Sub

    Private Sub btn_left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles btn_left.Click

      ' Option Compare Text makes these matches case-insensitive, and they must match the texts
      ' set in the constructor. closeIt is set first: setting DialogResult may close the form at once.
      closeIt = True
      Select Case btn_left.Text
        Case "Yes"
          Me.DialogResult = DialogResult.Yes
        Case "OK"
          Me.DialogResult = DialogResult.OK
        Case "Retry"
          Me.DialogResult = DialogResult.Retry
        Case "Ignore"
          Me.DialogResult = DialogResult.Ignore
      End Select
      Me.Close()
    End Sub

    Private Sub btn_right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btn_right.Click
      closeIt = True
      ' "No" and "Ignore All" both map to No.
      Select Case btn_right.Text
        Case "Cancel"
          Me.DialogResult = DialogResult.Cancel
        Case "OK"
          Me.DialogResult = DialogResult.OK
        Case "Ignore"
          Me.DialogResult = DialogResult.Ignore
        Case "No", "Ignore All"
          Me.DialogResult = DialogResult.No
      End Select
      Me.Close()

    End Sub

    Private Sub dlg_msgbox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
      ' This branch runs when the window closes another way, such as the title-bar close button.
      ' The result then follows the right caption, for example Cancel for OkCancel and No for
      ' YesNo.
      If Me.closeIt = False Then
        Select Case btn_right.Text
          Case "Cancel"
            Me.DialogResult = DialogResult.Cancel
          Case "OK"
            Me.DialogResult = DialogResult.OK
          Case "Ignore"
            Me.DialogResult = DialogResult.Ignore
          Case "No", "Ignore All"
            Me.DialogResult = DialogResult.No
        End Select
      End If
    End Sub

    Private Sub btn_abort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_abort.Click
      closeIt = True
      Me.DialogResult = DialogResult.Abort
      Me.Close()
    End Sub

End Class
