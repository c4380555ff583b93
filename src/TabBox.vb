''' <summary>
''' Edits the look of an OBJBox (shape, border, shadow, body, header and footer gradients, and a
''' body background image) through Windows Forms controls. The constructor binds the box and its
''' kernel object, and Init, run once per binding, prepares the color pickers and copies the box
''' fields into the controls. Each change handler then writes one control back to the box. It first
''' records an undo snapshot with PushUndoModifyObject and then calls UpdatePreview so the kernel
''' shows the change. Text fields commit on Enter or focus loss and revert on Escape, while
''' m_blnInitDone keeps the list, checkbox and color handlers from acting while FillBoxTab loads
''' values.
''' </summary>
Public Class TabBox

    ''' <summary>
    ''' Stays False until Init has filled the controls, and Reset clears it again. While it is
    ''' False, the combo box, checkbox and color handlers exit early, so filling the controls from
    ''' code records no undo steps and sends no preview updates.
    ''' </summary>
    Dim m_blnInitDone As Boolean = False
    Public m_objwrp As LMHypKernelWrp11.CLMObject
    Public m_box As OBJBox
    Public m_kernel As LMHypKernelWrp11.CLMKernel
    ''' <summary>
    ''' Image file picker used by butFNSelUp_Click. It receives the kernel in Init, so it must not
    ''' be used before Init runs.
    ''' </summary>
    Private OpenFile As New LMWebCreatorKernelRes11.ClassOpenFile
    Public lang, slang As String
    ''' <summary>
    ''' Loads localized strings from the "EvbeRo.strings" resource in this control's own assembly.
    ''' </summary>
    Dim ResMan As New System.Resources.ResourceManager("EvbeRo.strings", [GetType].Assembly)
    Dim KernelUtil As New LMWebCreatorKernelRes11.Util

    ''' <summary>
    ''' The box and kernel object are stored before InitializeComponent, but the controls stay empty
    ''' until Init or Reset runs FillBoxTab.
    ''' </summary>
    Public Sub New(ByVal objmanage As OBJBox, ByVal obj As LMHypKernelWrp11.CLMObject)
        MyBase.New()

        m_box = objmanage
        m_objwrp = obj

        ' The kernel is obtained from the wrapped object and is then used for language lookup,
        ' undo and preview refresh.
        m_objwrp.GetKernel(m_kernel)
        Dim languageCULTURE As String = ""
        m_kernel.GetAppliactionLanguage(languageCULTURE)
        Dim mi() As String
        ' The culture tag is split on the hyphen, so "fr-FR" gives lang "fr" and slang "FR". A tag
        ' with no hyphen has no mi(1), so this line would raise IndexOutOfRangeException.
        mi = languageCULTURE.Split("-"c)
        lang = mi(0) : slang = mi(1)
        InitializeComponent()
        LMWebCreatorKernelRes11.VBHelpers.LMInitControls(Controls)

    End Sub

   
    ''' <summary>
    ''' Runs only once per binding, so later calls do nothing until Reset clears the flag. The color
    ''' pickers get the kernel before FillBoxTab assigns their Couleur values.
    ''' </summary>
    Public Sub Init()
        If m_blnInitDone Then Exit Sub

        OpenFile.m_kernel = m_kernel

        UcLibBorderColor.Init(m_kernel)
        UcLibShadowColor.Init(m_kernel)
        UcLibBodyGradientColor1.Init(m_kernel)
        UcLibBodyGradientColor2.Init(m_kernel)
        UcLibHeaderGradientColor1.Init(m_kernel)
        UcLibHeaderGradientColor2.Init(m_kernel)
        UcLibFooterGradientColor1.Init(m_kernel)
        UcLibFooterGradientColor2.Init(m_kernel)

        FillBoxTab()
        ' The flag is set only after FillBoxTab, so every SelectedIndexChanged, CheckedChanged and
        ' SettingChanged event raised while filling exits without touching the model.
        m_blnInitDone = True
    End Sub

    ''' <summary>
    ''' Rebinds the control to another box and object and loads their values. Clearing the flag
    ''' first is what lets Init run again, and it also silences the handlers during the reload.
    ''' </summary>
    Public Sub Reset(ByVal objmanage As OBJBox, ByVal obj As LMHypKernelWrp11.CLMObject)
        m_blnInitDone = False

        m_box = objmanage
        m_objwrp = obj

        Init()
    End Sub

    ''' <summary>
    ''' Copies each box field into its control. Numeric fields are shown as text through implicit
    ''' conversion, and the list indices come straight from the stored enumerated values, so a
    ''' stored value outside a combo box's item range would make the SelectedIndex assignment throw.
    ''' </summary>
    Private Sub FillBoxTab()

        ' règle la shape
        cbShape.SelectedIndex = m_box.m_Shape
        txtCornerRoundness.Text = m_box.m_ShapeRoundness
        txtBorderThickness.Text = m_box.m_BorderThickness
        UcLibBorderColor.Couleur = m_box.m_BorderColor
        UcLibShadowColor.Couleur = m_box.m_ShadowColor
        UcLibBodyGradientColor1.Couleur = m_box.m_BodyGradientColor1
        UcLibBodyGradientColor2.Couleur = m_box.m_BodyGradientColor2
        txtLightAngle.Text = m_box.m_LightAngle
        txtElevation.Text = m_box.m_Elevation
        txtShadowBlur.Text = m_box.m_ShadowBlur
        cbBodyGradientStyle.SelectedIndex = m_box.m_BodyGradientStyle
        txtFilename.Text = m_box.m_BodyBGFilename

        'header
        chbHeader.Checked = m_box.m_Header
        txtHeaderHeight.Text = m_box.m_HeaderHeight
        cbHeaderGradientStyle.SelectedIndex = m_box.m_HeaderGradientStyle
        UcLibHeaderGradientColor1.Couleur = m_box.m_HeaderGradientColor1
        UcLibHeaderGradientColor2.Couleur = m_box.m_HeaderGradientColor2
        ' The header panel is enabled to match the header flag, so its height and gradient
        ' settings can be edited only when a header is present; the footer panel below follows the
        ' same rule.
        PanelHeader.Enabled = chbHeader.Checked
        'footer
        chbFooter.Checked = m_box.m_Footer
        txtFooterHeight.Text = m_box.m_FooterHeight
        cbFooterGradientStyle.SelectedIndex = m_box.m_FooterGradientStyle
        UcLibFooterGradientColor1.Couleur = m_box.m_FooterGradientColor1
        UcLibFooterGradientColor2.Couleur = m_box.m_FooterGradientColor2
        PanelFooter.Enabled = chbFooter.Checked

        ' Only shapes 0 and 1 take a corner roundness, so the roundness box and its label are
        ' disabled for other shapes. cbShape_SelectedIndexChanged applies the same rule.
        If Me.cbShape.SelectedIndex = 0 Or _
        Me.cbShape.SelectedIndex = 1 Then
            Me.txtCornerRoundness.Enabled = True

        Else
            Me.txtCornerRoundness.Enabled = False
        End If
        Me.LabelRoundess.Enabled = Me.txtCornerRoundness.Enabled

        ' Sets the shadow checkbox and the shadow panel from the elevation that was just loaded.
        CheckControlContext()
    End Sub


    ''' <summary>
    ''' Draws the box into the area being repainted, passing the clip rectangle's position and size.
    ''' It does nothing when no box is bound.
    ''' </summary>
    Private Sub panPreview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        If m_box Is Nothing Then Exit Sub
        m_box.Draw(e.Graphics, e.ClipRectangle.X, e.ClipRectangle.Y, e.ClipRectangle.Width, e.ClipRectangle.Height)
    End Sub

    ''' <summary>
    ''' Asks the kernel to reflect the change for the object, found by its name. It does nothing
    ''' before Init has finished.
    ''' </summary>
    Private Sub UpdatePreview()
        If Not m_blnInitDone Then Exit Sub

        m_kernel.ReflectPropertyChange(m_objwrp.objectname)
    End Sub

    ''' <summary>
    ''' Enter commits by calling the focus-loss handler directly. Escape restores the stored value
    ''' and moves the caret to the end of the text. The other text fields follow the same pattern.
    ''' </summary>
    Private Sub txtCornerRoundness_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCornerRoundness.KeyUp
        If e.KeyCode = Keys.Enter Then txtCornerRoundness_LostFocus(Nothing, Nothing)
        If e.KeyCode = Keys.Escape Then txtCornerRoundness.Text = m_box.m_ShapeRoundness : txtCornerRoundness.SelectionStart = txtCornerRoundness.Text.Length

    End Sub
    Private Sub txtCornerRoundness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCornerRoundness.LostFocus
        Try
            ' When the text already equals the stored value, the handler exits before recording an
            ' undo step, so leaving an unchanged field adds nothing to the history. Text that is
            ' not a number makes CInt throw, and the Catch then discards the edit, leaving the box
            ' unchanged and the invalid text in place.
            If m_box.m_ShapeRoundness = CInt(txtCornerRoundness.Text) Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            ' The undo snapshot is taken before this assignment, so undo restores the previous
            ' value. The string is converted implicitly to the field's type.
            m_box.m_ShapeRoundness = txtCornerRoundness.Text
            UpdatePreview()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtBorderThickness_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBorderThickness.KeyUp
        If e.KeyCode = Keys.Enter Then txtBorderThickness_LostFocus(Nothing, Nothing)
        If e.KeyCode = Keys.Escape Then txtBorderThickness.Text = m_box.m_BorderThickness : txtBorderThickness.SelectionStart = txtBorderThickness.Text.Length

    End Sub
    Private Sub txtBorderThickness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBorderThickness.LostFocus
        Try
            If m_box.m_BorderThickness = CInt(txtBorderThickness.Text) Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_box.m_BorderThickness = txtBorderThickness.Text
            UpdatePreview()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub txtLightAngle_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLightAngle.KeyUp
        If e.KeyCode = Keys.Enter Then txtLightAngle_LostFocus(Nothing, Nothing)
        If e.KeyCode = Keys.Escape Then txtLightAngle.Text = m_box.m_LightAngle : txtLightAngle.SelectionStart = txtLightAngle.Text.Length

    End Sub
    Private Sub txtLightAngle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLightAngle.LostFocus
        Try
            If m_box.m_LightAngle = CInt(txtLightAngle.Text) Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_box.m_LightAngle = txtLightAngle.Text
            UpdatePreview()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtElevation_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtElevation.KeyUp
        If e.KeyCode = Keys.Enter Then txtElevation_LostFocus(Nothing, Nothing)
        If e.KeyCode = Keys.Escape Then txtElevation.Text = m_box.m_Elevation : txtElevation.SelectionStart = txtElevation.Text.Length

    End Sub
    Private Sub txtElevation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtElevation.LostFocus
        Try
            ' For example, with elevation 14 and text "0", an undo step is recorded, the elevation
            ' becomes 0, the preview refreshes, and CheckControlContext then clears the shadow
            ' checkbox and disables its panel.
            If m_box.m_Elevation = CInt(txtElevation.Text) Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_box.m_Elevation = txtElevation.Text
            UpdatePreview()
            CheckControlContext()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtShadowBlur_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtShadowBlur.KeyUp
        If e.KeyCode = Keys.Enter Then txtShadowBlur_LostFocus(Nothing, Nothing)
        If e.KeyCode = Keys.Escape Then txtShadowBlur.Text = m_box.m_ShadowBlur : txtShadowBlur.SelectionStart = txtShadowBlur.Text.Length

    End Sub

    Private Sub txtShadowBlur_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShadowBlur.LostFocus
        Try
            If m_box.m_ShadowBlur = CInt(txtShadowBlur.Text) Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_box.m_ShadowBlur = txtShadowBlur.Text
            UpdatePreview()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtHeaderHeight_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHeaderHeight.KeyUp
        If e.KeyCode = Keys.Enter Then txtHeaderHeight_LostFocus(Nothing, Nothing)
        If e.KeyCode = Keys.Escape Then txtHeaderHeight.Text = m_box.m_HeaderHeight : txtHeaderHeight.SelectionStart = txtHeaderHeight.Text.Length

    End Sub
    Private Sub txtHeaderHeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeaderHeight.LostFocus
        Try
            If m_box.m_HeaderHeight = CInt(txtHeaderHeight.Text) Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_box.m_HeaderHeight = txtHeaderHeight.Text
            UpdatePreview()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtFooterHeight_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFooterHeight.KeyUp
        If e.KeyCode = Keys.Enter Then txtFooterHeight_LostFocus(Nothing, Nothing)
        If e.KeyCode = Keys.Escape Then txtFooterHeight.Text = m_box.m_FooterHeight : txtFooterHeight.SelectionStart = txtFooterHeight.Text.Length

    End Sub
    Private Sub txtFooterHeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFooterHeight.LostFocus
        Try
            If m_box.m_FooterHeight = CInt(txtFooterHeight.Text) Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_box.m_FooterHeight = txtFooterHeight.Text
            UpdatePreview()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub cbShape_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShape.SelectedIndexChanged
        If Not m_blnInitDone Then Exit Sub
        ' An undo snapshot is recorded on every index change after Init, even if the new shape
        ' leads to the same drawing.
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_Shape = Me.cbShape.SelectedIndex
        If Me.cbShape.SelectedIndex = 0 Or _
        Me.cbShape.SelectedIndex = 1 Then
            Me.txtCornerRoundness.Enabled = True
        Else
            Me.txtCornerRoundness.Enabled = False
        End If
        Me.LabelRoundess.Enabled = Me.txtCornerRoundness.Enabled
        UpdatePreview()
    End Sub

    Private Sub cbBodyGradientStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBodyGradientStyle.SelectedIndexChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_BodyGradientStyle = cbBodyGradientStyle.SelectedIndex
        UpdatePreview()
    End Sub
    Private Sub cbHeaderGradientStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbHeaderGradientStyle.SelectedIndexChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_HeaderGradientStyle = cbHeaderGradientStyle.SelectedIndex
        UpdatePreview()
    End Sub
    Private Sub cbFooterGradientStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFooterGradientStyle.SelectedIndexChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_FooterGradientStyle = cbFooterGradientStyle.SelectedIndex
        UpdatePreview()
    End Sub

    Private Sub chbHeader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbHeader.CheckedChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        ' The header flag is stored and its settings panel is enabled or disabled to match, so
        ' turning the header off keeps its height and colors for when it is turned back on.
        m_box.m_Header = chbHeader.Checked
        PanelHeader.Enabled = chbHeader.Checked
        UpdatePreview()
    End Sub

    Private Sub chbFooter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbFooter.CheckedChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_Footer = chbFooter.Checked
        PanelFooter.Enabled = chbFooter.Checked
        UpdatePreview()
    End Sub

    ''' <summary>
    ''' Raised by the picker after the user changes a color. The new color is stored after the undo
    ''' snapshot, and the other seven color handlers work the same way.
    ''' </summary>
    Private Sub UcLibBorderColor_SettingChanged() Handles UcLibBorderColor.SettingChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_BorderColor = UcLibBorderColor.Couleur

        UpdatePreview()
    End Sub

    Private Sub UcLibShadowColor_SettingChanged() Handles UcLibShadowColor.SettingChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_ShadowColor = UcLibShadowColor.Couleur

        UpdatePreview()
    End Sub

    Private Sub UcLibBodyGradientColor1_SettingChanged() Handles UcLibBodyGradientColor1.SettingChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_BodyGradientColor1 = UcLibBodyGradientColor1.Couleur

        UpdatePreview()
    End Sub

    Private Sub UcLibBodyGradientColor2_SettingChanged() Handles UcLibBodyGradientColor2.SettingChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_BodyGradientColor2 = UcLibBodyGradientColor2.Couleur

        UpdatePreview()
    End Sub

    Private Sub UcLibHeaderGradientColor1_SettingChanged() Handles UcLibHeaderGradientColor1.SettingChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_HeaderGradientColor1 = UcLibHeaderGradientColor1.Couleur

        UpdatePreview()
    End Sub

    Private Sub UcLibHeaderGradientColor2_SettingChanged() Handles UcLibHeaderGradientColor2.SettingChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_HeaderGradientColor2 = UcLibHeaderGradientColor2.Couleur

        UpdatePreview()
    End Sub
    Private Sub UcLibFooterGradientColor1_SettingChanged() Handles UcLibFooterGradientColor1.SettingChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_FooterGradientColor1 = UcLibFooterGradientColor1.Couleur

        UpdatePreview()
    End Sub

    Private Sub UcLibFooterGradientColor2_SettingChanged() Handles UcLibFooterGradientColor2.SettingChanged
        If Not m_blnInitDone Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_box.m_FooterGradientColor2 = UcLibFooterGradientColor2.Couleur

        UpdatePreview()
    End Sub

    ''' <summary>
    ''' The picker opens on the current file name. An empty result (the picker returned no file) or
    ''' the same file exits before the undo step, so neither changes the model.
    ''' </summary>
    Private Sub butFNSelUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFNSelUp.Click
        Dim strFN As String
        Dim blnFirst As Boolean = False
        If m_box.m_BodyBGFilename = "" Then blnFirst = True

        strFN = OpenFile.GetImageFile(Me, txtFilename.Text, True)
        If strFN = "" Then Exit Sub
        If strFN = txtFilename.Text Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        txtFilename.Text = strFN
        m_box.m_BodyBGFilename = txtFilename.Text

        UpdatePreview()
    End Sub

    Public Sub Finish()
    End Sub

    ''' <summary>
    ''' Clears the background image. An undo step is recorded even when no file was set.
    ''' </summary>
    Private Sub ButDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButDelete.Click
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        txtFilename.Text = ""
        m_box.m_BodyBGFilename = ""

        UpdatePreview()
    End Sub

    ' V2.00 fermetures contextuelle 0-elevation
    Dim m_checkingControls As Boolean = False
    ''' <summary>
    ''' Ties the shadow checkbox to elevation: when the elevation text is 0 or not a number,
    ''' TryParse leaves val at 0, which equals Nothing for an Integer, so the box is unchecked.
    ''' While the checkbox is being set, m_checkingControls tells chkShadow_CheckedChanged to ignore
    ''' the change.
    ''' </summary>
    Private Sub CheckControlContext()
        m_checkingControls = True
        Dim val As Integer = Nothing
        Integer.TryParse(txtElevation.Text, val)
        If val = Nothing Then
            chkShadow.Checked = False
        Else : chkShadow.Checked = True
        End If
        ' Shadow settings such as blur can be edited only while the shadow is on.
        Panel1.Enabled = chkShadow.Checked
        m_checkingControls = False
    End Sub

    ''' <summary>
    ''' Acts only on clicks by the user, not on changes made by CheckControlContext. Unchecking sets
    ''' elevation and blur to 0, and checking sets them to 14 and 5. Each value goes through its
    ''' field's focus-loss handler, which records its own undo step when the value differs, so one
    ''' click can add up to three undo entries.
    ''' </summary>
    Private Sub chkShadow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShadow.CheckedChanged
        If m_checkingControls Then Exit Sub
        If Not chkShadow.Checked Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            txtElevation.Text = "0" : txtElevation_LostFocus(Nothing, Nothing)

            txtShadowBlur.Text = "0" : txtShadowBlur_LostFocus(Nothing, Nothing)
        Else
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            txtElevation.Text = "14" : txtElevation_LostFocus(Nothing, Nothing)

            txtShadowBlur.Text = "5" : txtShadowBlur_LostFocus(Nothing, Nothing)
        End If
       
        ' Run again after both values are set, so the checkbox and panel match the final
        ' elevation. For example, if the elevation stored in the box stays 0, the box is unchecked
        ' again.
        CheckControlContext()
    End Sub
End Class
