' Shows help text in a text box whose font the user can change, and keeps that font between
' sessions. On load, FormLoadEvents runs SetUserAccess and then LoadSettings, which applies the
' stored font to txtHelp. On close, SaveSettings writes the box's current font back and saves the
' settings. HelpText reads and writes straight through to txtHelp, so the backing field only
' mirrors the box as of the last access. Every handler catches its own exceptions, stores the
' description in PublicVariables.LastErrorDesc_ and logs it under ClassFullName_ plus the routine
' name, so no error escapes the form.
Imports SR_Common

Public Class FrmHelp

#Region " Constants "

    ''' <summary>
    ''' Prefix for every log entry from this class; each catch appends the routine's signature to it
    ''' to build the location text.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmHelp\"

#End Region

#Region " Members "

    ''' <summary>
    ''' Backing copy of the help text; it is overwritten on every get and set, so it never holds a
    ''' value that differs from txtHelp for long.
    ''' </summary>
    Private HelpText_ As String

#End Region

#Region " Properties "

    Public Property HelpText() As String
        Get
            ' Re-reading the box means edits typed directly into txtHelp are what callers get
            ' back, not the last value they set.
            HelpText_ = txtHelp.Text
            Return HelpText_
        End Get
        Set(ByVal value As String)
            HelpText_ = value
            txtHelp.Text = HelpText_
        End Set
    End Property

#End Region

#Region " Window Events "

    ''' <summary>
    ''' Runs after the window has closed, so the font saved is whatever txtHelp ended with,
    ''' including any change made through btnChangeFont.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            '----------------------------------------------------------------------------------------------- Save Page Setting
            SaveSettings()

        Catch ex As System.Exception

            ' Inside a VB Catch the legacy Err object is filled from the caught exception, so
            ' Err.Description and Err.Number describe ex.
            PublicVariables.LastErrorDesc_ = Err.Description
            '----------------------------------------------------------------------------------------------- Write Log
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' All load work goes through FormLoadEvents; the constructor has already run
    ''' LoadProductSettings by this point.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            '--------------------------------------------------------------------------------------- Setting Form Events
            FormLoadEvents()

        Catch ex As System.Exception

            PublicVariables.LastErrorDesc_ = Err.Description
            '----------------------------------------------------------------------------------------------- Write Log
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' Only Escape is acted on; any other key falls through the Select without effect.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            Select Case e.KeyCode

                Case Keys.Escape

                    '--------------------------------------------------------------------------------------- Exit Form
                    Me.Close()

            End Select

        Catch ex As System.Exception

            PublicVariables.LastErrorDesc_ = Err.Description
            '----------------------------------------------------------------------------------------------- Write Log
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)

        End Try

    End Sub

#End Region

#Region " Controls Events "

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        '----------------------------------------------------------------------------------------------------- Exit Form
        Me.Close()
    End Sub

    ''' <summary>
    ''' Whatever font txtHelp holds after this call is the one SaveSettings stores when the form
    ''' closes.
    ''' </summary>
    Private Sub btnChangeFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFont.Click
        '---------------------------------------------------------------------------------------------- Change Font Box
        ClsGeneral.Change_Font(txtHelp)
    End Sub

#End Region

#Region " General Subs & Functions "

    ' Important : This Sub Execute on Window Load Order
    ' Remember : Don't Change Sub Name 
    Private Sub FormLoadEvents()

        ' SetUserAccess and LoadSettings each trap their own errors, so a failure in the first
        ' does not stop the font from loading, and this catch only sees errors outside them.
        Try

            '--------------------------------------------------------------------------------------- Set User Access
            SetUserAccess()

            '----------------------------------------------------------------------------------------- Loading Settings
            LoadSettings()

        Catch ex As System.Exception

            PublicVariables.LastErrorDesc_ = Err.Description
            '----------------------------------------------------------------------------------------------- Write Log
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)

        End Try

    End Sub ' FormLoadEvents

    ' Important : This Sub Execute on Window Load Order
    ' Remember : Don't Change Sub Name 
    Private Sub LoadSettings()

        ' If reading the stored font fails, the error is logged and txtHelp keeps the font it was
        ' given by InitializeComponent.
        Try

            '------------------------------------------------------------------------------------------ txtHelp Font
            txtHelp.Font = My.Settings.txtHelpFont

        Catch ex As System.Exception

            PublicVariables.LastErrorDesc_ = Err.Description
            '----------------------------------------------------------------------------------------------- Write Log
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)

        End Try

    End Sub ' LoadSettings

    ' Important : This Sub Execute on Window Close Order 
    ' Remember : Don't Change Function Name 
    Private Sub SaveSettings()

        ' Copies the box's font into the setting first, then saves, so the value saved matches the
        ' font shown at close.
        Try

            '------------------------------------------------------------------------------------------ txtHelp Font
            My.Settings.txtHelpFont = txtHelp.Font
            '--------------------------------------------------------------------------------- Save Settings Modify
            Settings_Font.Default.Save()

        Catch ex As System.Exception

            PublicVariables.LastErrorDesc_ = Err.Description
            '----------------------------------------------------------------------------------------------- Write Log
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)

        End Try

    End Sub ' SaveSettings

    ' Important : This Sub Execute on Window Load Order
    ' Remember : Don't Change Function Name 
    Private Sub SetUserAccess()

        ' No access rules are applied here, so every user gets the same controls.
        Try
            '---------------------------------------------------------------------------------------- No User Access

        Catch ex As System.Exception

            PublicVariables.LastErrorDesc_ = Err.Description
            '----------------------------------------------------------------------------------------------- Write Log
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)

        End Try

    End Sub ' SetUserAccess

    ''' <summary>
    ''' InitializeComponent must come first so the controls exist before LoadProductSettings runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    Public Sub LoadProductSettings()

        Try

            ' Branches on the current product; the Shop, Coffee and Pharmacy branches hold no
            ' statements, and any other value matches no case.
            Select Case PublicVariables.ProductName_

                Case Enums.ProductName.Shop

                Case Enums.ProductName.Coffee

                Case Enums.ProductName.Pharmacy

            End Select

        Catch ex As System.Exception

            PublicVariables.LastErrorDesc_ = Err.Description
            '----------------------------------------------------------------------------------------------- Write Log
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)

        End Try

    End Sub


#End Region

End Class
