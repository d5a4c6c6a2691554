''' <summary>
''' Small progress window whose setters resize it: a factor from 0 to 1 positions the bar and hides
''' it at zero or below, and long first-line text widens the form up to two and a half times its
''' designed width.
''' </summary>
Public Class frm_progress
	Private p_startHeight As Integer
	Private p_startWidth As Integer
	Private p_startLeft As Integer
	Private p_info1MaxWidth As Integer
	Private p_factor As Single


	Public Property myFactor As Single
		Get
			Return p_factor
		End Get
		Set(value As Single)
			p_factor = value
			Me.ProgressBar1.Visible = (value > 0)
			If value <= 0 Then
				Me.Height = Me.p_startHeight - Me.ProgressBar1.Height
			Else
				Me.Height = Me.p_startHeight
			End If

			' The factor maps linearly onto the bar's range, e.g. minimum 0, maximum 100 and
			' factor 0.25 give 25; factors outside 0 to 1 fall outside that range.
			Me.ProgressBar1.Value = CInt(Me.ProgressBar1.Minimum + (Me.ProgressBar1.Maximum - Me.ProgressBar1.Minimum) * value)
		End Set
	End Property

	Public Property myInfo1 As String
		Get
			Return Info1.Text
		End Get
		Set(value As String)
			Info1.Text = value

			If Info1.Width > p_info1MaxWidth Then
				If Info1.Left + Info1.Width + ProgressBar1.Left > 2.5 * p_startWidth Then
					Me.Width = CInt(2.5 * p_startWidth)
					Info1.Width = Me.Width - Info1.Left - ProgressBar1.Left
				Else
					Me.Width = Info1.Left + Info1.Width + ProgressBar1.Left
				End If
				ProgressBar1.Width = Me.Width - 2 * ProgressBar1.Left
				CenterToScreen()
			End If
		End Set
	End Property

	Public Property myInfo2 As String
		Get
			Return Info2.Text
		End Get
		Set(value As String)
			Info2.Text = value
		End Set
	End Property


	Sub New()

		' This call is required by the designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		p_startHeight = Me.Height
		p_startWidth = Me.Width
		' Sizes are captured after InitializeComponent, and the label's limit keeps a right margin
		' equal to the bar's left offset.
		p_info1MaxWidth = Me.Width - Info1.Left - ProgressBar1.Left

	End Sub

End Class
