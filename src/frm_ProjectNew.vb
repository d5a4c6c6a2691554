' Collects a new project's name and details, checks the name, and has the wm_Projects object
' passed to the constructor create and activate the project. That object serves both the name
' check, which looks for an existing project directory, and the create button. On load the name
' box is prefilled with a date prefix; Button2 triggers validation and then creation.
Imports System.ComponentModel
Public Class frm_ProjectNew
  Public oProjects As wm_Projects


  Public Sub New(oProjects As wm_Projects)

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    Me.oProjects = oProjects

  End Sub

  Private Sub TBX_Name_Validated(sender As Object, e As EventArgs) Handles TBX_Name.Validated
    ' Validated only follows a Validating pass that did not cancel, so this clears any earlier
    ' error.
    Me.ErrorProvider1.SetError(sender, "")
  End Sub
  ''' <summary>
  ''' Checks stop at the first failure; each cancels, which keeps focus in the box, and most select
  ''' the offending characters.
  ''' </summary>
  Private Sub TBX_Name_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles TBX_Name.Validating
    Dim s As String = sender.text
    If s = "" Then
      e.Cancel = True
      Me.ErrorProvider1.SetError(sender, "Bitte Projektnamen angeben")
      Exit Sub
    End If
    If s <> LTrim(s) Then
      e.Cancel = True
      ' For "  abc", 5 minus 3 selects the two leading spaces from index 0.
      DirectCast(sender, TextBox).Select(0, Len(s) - Len(LTrim(s)))
      Me.ErrorProvider1.SetError(sender, "Der Projektname beginnt mit Leerzeichen")
      Exit Sub
    End If
    If s <> RTrim(s) Then
      e.Cancel = True
      ' For "abc  ", the selection starts at 3 and covers 2 characters.
      DirectCast(sender, TextBox).Select(Len(RTrim(s)), Len(s) - Len(RTrim(s)))
      Me.ErrorProvider1.SetError(sender, "Der Projektname endet mit Leerzeichen")
      Exit Sub
    End If
    Dim l As Integer = 0
    If Not Basics.Paths.FilenameIsOK(s, False, l) Then
      e.Cancel = True
      ' l serves as the start of a one-character selection.
      DirectCast(sender, TextBox).Select(l, 1)
      Me.ErrorProvider1.SetError(sender, "Der Projektname enthält unerlaubte Zeichen")
      Exit Sub
    End If

    If IO.Directory.Exists(oProjects.projectDirectory(s)) Then
      e.Cancel = True
      sender.Focus()
      Me.ErrorProvider1.SetError(sender, "Ein Projekt mit dem angegebenen Namen exisitert bereits")
    End If
  End Sub

  Private Sub frm_ProjectNew_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    ' Clearing Cancel lets the dialog close even while the name fails validation.
    e.Cancel = False
  End Sub

  Private Sub frm_ProjectNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    TBX_Name.Text = Format(Now(), "yyMMdd") & "_"
  End Sub

  Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
    ' Nothing is created unless every child's Validating passes.
    If Me.ValidateChildren Then
      Dim sProject As String = TBX_Name.Text
      Dim sProjectDir As String
      Dim bOK As Boolean = False

      sProjectDir = oProjects.projectDirectory(sProject)

      Try
        bOK = oProjects.createProject(sProject, TBX_Desc.Text, TBX_Place.Text, TBX_Members.Text)
      Catch ex As Exception
        sender.Focus()
        ' Creation errors are shown on the button itself.
        Me.ErrorProvider1.SetError(sender, ex.Message)
        Exit Sub
      End Try

      If bOK Then
        oProjects.activeProject(True) = sProject
        MsgBox(ml("prj_success2", "Das Projekt wurde erfolgreich angelegt.") & vbCrLf & vbCrLf & sProject, MsgBoxStyle.Information, ml("prj_success1", "Projekt angelegt"))
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
      Else
        sender.Focus()
        Me.ErrorProvider1.SetError(sender, "Ein unbekannter Fehler ist beim erstellen des Projekts aufgetreten")
      End If
    End If
  End Sub

  ''' <summary>
  ''' Always returns the default text; textId is ignored.
  ''' </summary>
  Private Function ml(textId As String, defaultText As String) As String
    Return defaultText
  End Function
End Class
