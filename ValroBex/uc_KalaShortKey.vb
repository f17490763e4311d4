' A user control that maps the numeric keypad digits 0 to 9 to goods within a category. Each
' digit's label shows the row's Good_ID_N value and keeps its Good_ID_C value in the label's Tag.
' FormLoadEvents loads every category and raises the private category-changed event for the first
' one, and that handler shows the category name and calls Fill_Kalas to refill the ten labels. Key
' presses in txtHandleKeyDown or the category name box then do one of three things: a digit
' publishes its label's Tag through On_Select, Enter and Add step through the categories, and
' Decimal or loss of focus hides the control. The category table and its current index are shared
' between loading and key handling, so FormLoadEvents must run before any key is handled.
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.Security
Imports SR_DatabaseLayer.Accounting
Imports SR_DatabaseLayer.Hardware
Imports AmirLibrary.AmirValidation
Imports SR_Common
Imports SR_Common.Enums
Imports DevComponents.DotNetBar.Controls
Imports SR_DatabaseLayer.DatabaseHelper

Public Class uc_KalaShortKey

    '--------------------------------------------------------------------
    ' Constants
    '--------------------------------------------------------------------
#Region "- [Constants] -"
    ' This Class Full Name
    Private Const ClassFullName_ As String = "ValroBex\" & _
                                             "Public Class uc_KalaShortKey\"
#End Region

    '--------------------------------------------------------------------
    ' Properties
    '--------------------------------------------------------------------
#Region "- [Properties] -"

    Public Property ControlFocusedAfterUnVisible() As Control
        Get
            Return ControlFocusedAfterUnVisible_
        End Get
        Set(ByVal value As Control)
            Me.ControlFocusedAfterUnVisible_ = value
        End Set
    End Property
    ''' <summary>
    ''' Receives focus whenever this control hides itself, both on the Decimal key and on
    ''' txtHandleKeyDown losing focus; both paths check it for Nothing first.
    ''' </summary>
    Private ControlFocusedAfterUnVisible_ As Control = txtHandleKeyDown

    ''' <summary>
    ''' Category rows loaded by FormLoadEvents; key handling reads the RowID column of the row at
    ''' the current index.
    ''' </summary>
    Private dtKalaShortKeyCategory_ As New DataTable
    ''' <summary>
    ''' Position in the category table, moved forward by Enter and backward by Add, wrapping at both
    ''' ends.
    ''' </summary>
    Private dtKalaShortKeyCategoryCurrentIndex_ As Integer = 0
    Public ReadOnly Property ReturnBarCode() As String
        Get
            Return ReturnBarCode_
        End Get
    End Property
    ''' <summary>
    ''' Holds the Tag of the last digit key pressed, even when that Tag is blank, and is cleared by
    ''' FormLoadEvents.
    ''' </summary>
    Private ReturnBarCode_ As String = ""
    Public ReadOnly Property IsOK() As Boolean
        Get
            Return IsOK_
        End Get
    End Property
    Private IsOK_ As Boolean = False
#End Region

    '--------------------------------------------------------------------
    ' Form Events
    '--------------------------------------------------------------------

    Private Event KalaShortKeyCategory_Changed(ByVal KalaShortKeyCategoryID_ As Long)

    ''' <summary>
    ''' Runs on every category change, whether at load, on Enter or on Add, with the RowID of the
    ''' newly current category row.
    ''' </summary>
    Private Sub uc_KalaShortKey_KalaShortKeyCategory_Changed(ByVal KalaShortKeyCategoryID_ As Long) Handles Me.KalaShortKeyCategory_Changed
        Dim DTB As DataTable

        Dim Obj As New GoodNumPadCategory
        DTB = Obj.Select_By_RowID(KalaShortKeyCategoryID_)
        ' When the category lookup returns no row, the name box keeps the previous category's
        ' name, but the labels are still refilled below.
        If DTB.Rows.Count > 0 Then
            txtKalaShortKeyCategoryName.Text = DTB.Rows(0)("RowName").ToString
        End If
        DTB = Nothing

        Fill_Kalas(KalaShortKeyCategoryID_)

    End Sub

    ''' <summary>
    ''' Refills the ten digit labels for one category, issuing one query per keypad key from Num0 to
    ''' Num9 and using only the first returned row.
    ''' </summary>
    Private Sub Fill_Kalas(ByVal KalaShortKeyCategoryID_ As Long)
        ' Every label is blanked first, so a key with no row for this category shows nothing and
        ' has an empty Tag, which the key handler treats as nothing to select.
        lbl0.Text = String.Empty
        lbl1.Text = String.Empty
        lbl2.Text = String.Empty
        lbl3.Text = String.Empty
        lbl4.Text = String.Empty
        lbl5.Text = String.Empty
        lbl6.Text = String.Empty
        lbl7.Text = String.Empty
        lbl8.Text = String.Empty
        lbl9.Text = String.Empty

        lbl0.Tag = String.Empty
        lbl1.Tag = String.Empty
        lbl2.Tag = String.Empty
        lbl3.Tag = String.Empty
        lbl4.Tag = String.Empty
        lbl5.Tag = String.Empty
        lbl6.Tag = String.Empty
        lbl7.Tag = String.Empty
        lbl8.Tag = String.Empty
        lbl9.Tag = String.Empty

        Dim DTB As New DataTable

        Dim Obj As New GoodNumPad
        DTB = Obj.Select_By_Fix_NumPad_ID(KalaShortKeyCategoryID_, Enums.Fix_NumPad.Num0, "")
        If DTB.Rows.Count > 0 Then
            ' The Text gets the visible value, while the Tag keeps the value that the digit key
            ' returns, and this pattern repeats for each digit below.
            lbl0.Text = DTB.Rows(0)("Good_ID_N").ToString
            lbl0.Tag = DTB.Rows(0)("Good_ID_C").ToString
        End If
        DTB = Nothing

        DTB = Obj.Select_By_Fix_NumPad_ID(KalaShortKeyCategoryID_, Enums.Fix_NumPad.Num1, "")
        If DTB.Rows.Count > 0 Then
            lbl1.Text = DTB.Rows(0)("Good_ID_N").ToString
            lbl1.Tag = DTB.Rows(0)("Good_ID_C").ToString
        End If
        DTB = Nothing

        DTB = Obj.Select_By_Fix_NumPad_ID(KalaShortKeyCategoryID_, Enums.Fix_NumPad.Num2, "")
        If DTB.Rows.Count > 0 Then
            lbl2.Text = DTB.Rows(0)("Good_ID_N").ToString
            lbl2.Tag = DTB.Rows(0)("Good_ID_C").ToString
        End If
        DTB = Nothing

        DTB = Obj.Select_By_Fix_NumPad_ID(KalaShortKeyCategoryID_, Enums.Fix_NumPad.Num3, "")
        If DTB.Rows.Count > 0 Then
            lbl3.Text = DTB.Rows(0)("Good_ID_N").ToString
            lbl3.Tag = DTB.Rows(0)("Good_ID_C").ToString
        End If
        DTB = Nothing


        DTB = Obj.Select_By_Fix_NumPad_ID(KalaShortKeyCategoryID_, Enums.Fix_NumPad.Num4, "")
        If DTB.Rows.Count > 0 Then
            lbl4.Text = DTB.Rows(0)("Good_ID_N").ToString
            lbl4.Tag = DTB.Rows(0)("Good_ID_C").ToString
        End If
        DTB = Nothing


        DTB = Obj.Select_By_Fix_NumPad_ID(KalaShortKeyCategoryID_, Enums.Fix_NumPad.Num5, "")
        If DTB.Rows.Count > 0 Then
            lbl5.Text = DTB.Rows(0)("Good_ID_N").ToString
            lbl5.Tag = DTB.Rows(0)("Good_ID_C").ToString
        End If
        DTB = Nothing


        DTB = Obj.Select_By_Fix_NumPad_ID(KalaShortKeyCategoryID_, Enums.Fix_NumPad.Num6, "")
        If DTB.Rows.Count > 0 Then
            lbl6.Text = DTB.Rows(0)("Good_ID_N").ToString
            lbl6.Tag = DTB.Rows(0)("Good_ID_C").ToString
        End If
        DTB = Nothing


        DTB = Obj.Select_By_Fix_NumPad_ID(KalaShortKeyCategoryID_, Enums.Fix_NumPad.Num7, "")
        If DTB.Rows.Count > 0 Then
            lbl7.Text = DTB.Rows(0)("Good_ID_N").ToString
            lbl7.Tag = DTB.Rows(0)("Good_ID_C").ToString
        End If
        DTB = Nothing


        DTB = Obj.Select_By_Fix_NumPad_ID(KalaShortKeyCategoryID_, Enums.Fix_NumPad.Num8, "")
        If DTB.Rows.Count > 0 Then
            lbl8.Text = DTB.Rows(0)("Good_ID_N").ToString
            lbl8.Tag = DTB.Rows(0)("Good_ID_C").ToString
        End If
        DTB = Nothing


        DTB = Obj.Select_By_Fix_NumPad_ID(KalaShortKeyCategoryID_, Enums.Fix_NumPad.Num9, "")
        If DTB.Rows.Count > 0 Then
            lbl9.Text = DTB.Rows(0)("Good_ID_N").ToString
            lbl9.Tag = DTB.Rows(0)("Good_ID_C").ToString
        End If
        DTB = Nothing


    End Sub

    ''' <summary>
    ''' Resets the result fields and reloads the category list; call it before showing the control
    ''' so that the index and table are consistent.
    ''' </summary>
    Public Sub FormLoadEvents()
        ReturnBarCode_ = String.Empty
        IsOK_ = False

        Dim Obj As New GoodNumPadCategory
        ' Passes IsActive.All to load the categories; the first row becomes the initial category.
        dtKalaShortKeyCategory_ = Obj.Select_All(Enums.IsActive.All, "")

        If dtKalaShortKeyCategory_.Rows.Count > 0 Then
            dtKalaShortKeyCategoryCurrentIndex_ = 0
            ' If no category exists, no event is raised and the labels keep whatever they held
            ' before.
            RaiseEvent KalaShortKeyCategory_Changed(dtKalaShortKeyCategory_.Rows(0)("RowID"))
        End If

    End Sub


    ''' <summary>
    ''' Raised with the Tag of the chosen digit's label, and only when that Tag is not blank.
    ''' </summary>
    Public Event On_Select(ByVal KalaBarCode_ As String)

    ''' <summary>
    ''' Shared by txtHandleKeyDown and the category name box, so the keypad works whichever of them
    ''' has focus.
    ''' </summary>
    Private Sub txtHandleKeyDown_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHandleKeyDown.KeyDown, txtKalaShortKeyCategoryName.KeyDown
        Try
            ' On Key press
            Select Case e.KeyCode
                '-------------------------------------------------------
                Case Keys.NumPad0
                    ' A blank or whitespace-only Tag raises no event, so pressing an unassigned
                    ' digit does nothing visible, yet ReturnBarCode_ still takes that blank value.
                    ReturnBarCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(lbl0.Tag, "")
                    If ReturnBarCode_.Trim <> String.Empty Then
                        RaiseEvent On_Select(ReturnBarCode_)
                    End If
                    Exit Select

                Case Keys.NumPad1
                    ReturnBarCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(lbl1.Tag, "")
                    If ReturnBarCode_.Trim <> String.Empty Then
                        RaiseEvent On_Select(ReturnBarCode_)
                    End If
                    Exit Select

                Case Keys.NumPad2
                    ReturnBarCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(lbl2.Tag, "")
                    If ReturnBarCode_.Trim <> String.Empty Then
                        RaiseEvent On_Select(ReturnBarCode_)
                    End If
                    Exit Select

                Case Keys.NumPad3
                    ReturnBarCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(lbl3.Tag, "")
                    If ReturnBarCode_.Trim <> String.Empty Then
                        RaiseEvent On_Select(ReturnBarCode_)
                    End If
                    Exit Select

                Case Keys.NumPad4
                    ReturnBarCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(lbl4.Tag, "")
                    If ReturnBarCode_.Trim <> String.Empty Then
                        RaiseEvent On_Select(ReturnBarCode_)
                    End If
                    Exit Select

                Case Keys.NumPad5
                    ReturnBarCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(lbl5.Tag, "")
                    If ReturnBarCode_.Trim <> String.Empty Then
                        RaiseEvent On_Select(ReturnBarCode_)
                    End If
                    Exit Select

                Case Keys.NumPad6
                    ReturnBarCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(lbl6.Tag, "")
                    If ReturnBarCode_.Trim <> String.Empty Then
                        RaiseEvent On_Select(ReturnBarCode_)
                    End If
                    Exit Select

                Case Keys.NumPad7
                    ReturnBarCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(lbl7.Tag, "")
                    If ReturnBarCode_.Trim <> String.Empty Then
                        RaiseEvent On_Select(ReturnBarCode_)
                    End If
                    Exit Select

                Case Keys.NumPad8
                    ReturnBarCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(lbl8.Tag, "")
                    If ReturnBarCode_.Trim <> String.Empty Then
                        RaiseEvent On_Select(ReturnBarCode_)
                    End If
                    Exit Select

                Case Keys.NumPad9
                    ReturnBarCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(lbl9.Tag, "")
                    If ReturnBarCode_.Trim <> String.Empty Then
                        RaiseEvent On_Select(ReturnBarCode_)
                    End If
                    Exit Select

                Case Keys.Enter
                    ' Marking Enter handled and suppressing the key press keeps it from reaching
                    ' the text box as input.
                    e.Handled = True
                    e.SuppressKeyPress = True

                    ' This step moves forward with wrap-around; with 3 categories, index 0 goes to
                    ' 1, 1 goes to 2, and 2 goes back to 0. With an empty table the else branch
                    ' reads Rows(0), which throws and is logged by the Catch.
                    If dtKalaShortKeyCategoryCurrentIndex_ < dtKalaShortKeyCategory_.Rows.Count - 1 Then
                        dtKalaShortKeyCategoryCurrentIndex_ += 1
                        RaiseEvent KalaShortKeyCategory_Changed(dtKalaShortKeyCategory_.Rows(dtKalaShortKeyCategoryCurrentIndex_)("RowID"))
                    Else
                        dtKalaShortKeyCategoryCurrentIndex_ = 0
                        RaiseEvent KalaShortKeyCategory_Changed(dtKalaShortKeyCategory_.Rows(dtKalaShortKeyCategoryCurrentIndex_)("RowID"))
                    End If

                    Exit Select

                Case Keys.Decimal '. dot
                    ' The Decimal key dismisses the control, first handing focus to the configured
                    ' control.
                    If Not IsNothing(ControlFocusedAfterUnVisible_) Then
                        ControlFocusedAfterUnVisible_.Focus()
                    End If
                    Me.Visible = False

                    Exit Select

                Case Keys.Add '+ PageUp
                    ' This step moves backward with wrap-around; with 3 categories, index 0 goes
                    ' to 2. With an empty table the index becomes -1 and the row lookup throws,
                    ' which is logged below.
                    If dtKalaShortKeyCategoryCurrentIndex_ > 0 Then
                        dtKalaShortKeyCategoryCurrentIndex_ -= 1
                        RaiseEvent KalaShortKeyCategory_Changed(dtKalaShortKeyCategory_.Rows(dtKalaShortKeyCategoryCurrentIndex_)("RowID"))
                    Else
                        dtKalaShortKeyCategoryCurrentIndex_ = dtKalaShortKeyCategory_.Rows.Count - 1
                        RaiseEvent KalaShortKeyCategory_Changed(dtKalaShortKeyCategory_.Rows(dtKalaShortKeyCategoryCurrentIndex_)("RowID"))
                    End If

            End Select

        Catch Ex As Exception
            ' Errors are recorded in the shared last-error field and written to the log under this
            ' class and method name, and they are not rethrown, so the keypress simply has no
            ' further effect.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                              "Private Sub txtHandleKeyDown_KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking anywhere else dismisses the control, because txtHandleKeyDown losing focus hides it
    ''' and returns focus in the same way as the Decimal key.
    ''' </summary>
    Private Sub txtHandleKeyDown_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHandleKeyDown.LostFocus
        If Not IsNothing(ControlFocusedAfterUnVisible_) Then
            ControlFocusedAfterUnVisible_.Focus()
        End If
        Me.Visible = False
    End Sub

    Private Sub txtHandleKeyDown_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHandleKeyDown.TextChanged
        ' The box acts only as a key sink, so any typed text is cleared at once and keys work
        ' purely as commands through KeyDown.
        Me.txtHandleKeyDown.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Applies one style to all ten digit panels, to the Dot, Enter and Add panels, and to their
    ''' container.
    ''' </summary>
    Public Sub ChangePanelNumPadColorSchema(ByVal style_ As DevComponents.DotNetBar.eDotNetBarStyle)
        Panel0.ColorSchemeStyle = style_
        Panel1.ColorSchemeStyle = style_
        Panel2.ColorSchemeStyle = style_
        Panel3.ColorSchemeStyle = style_
        Panel4.ColorSchemeStyle = style_
        Panel5.ColorSchemeStyle = style_
        Panel6.ColorSchemeStyle = style_
        Panel7.ColorSchemeStyle = style_
        Panel8.ColorSchemeStyle = style_
        Panel9.ColorSchemeStyle = style_

        PanelDot.ColorSchemeStyle = style_
        PanelEnter.ColorSchemeStyle = style_
        PanelAdd.ColorSchemeStyle = style_
        PanelNumPads.ColorSchemeStyle = style_
    End Sub

    ''' <summary>
    ''' Copies the font stored in application settings onto the ten digit labels only; the category
    ''' name box keeps its own font.
    ''' </summary>
    Public Sub Set_LabelsFontFromSettings()
        lbl0.Font = My.Settings.uc_KalaShortKeyFont
        lbl1.Font = My.Settings.uc_KalaShortKeyFont
        lbl2.Font = My.Settings.uc_KalaShortKeyFont
        lbl3.Font = My.Settings.uc_KalaShortKeyFont
        lbl4.Font = My.Settings.uc_KalaShortKeyFont
        lbl5.Font = My.Settings.uc_KalaShortKeyFont
        lbl6.Font = My.Settings.uc_KalaShortKeyFont
        lbl7.Font = My.Settings.uc_KalaShortKeyFont
        lbl8.Font = My.Settings.uc_KalaShortKeyFont
        lbl9.Font = My.Settings.uc_KalaShortKeyFont
    End Sub

End Class
