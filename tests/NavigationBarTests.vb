''' <summary>
''' The bar as a host places it: added to a form named frmTwo, properties set, buttons clicked.
''' </summary>
Public Class NavigationBarTests
    Implements IDisposable

    ''' <summary>
    ''' Naming the host frmTwo makes the bar preselect the second row of Forms. Some tests rename
    ''' the host before setting forms, which moves the expected preselected row.
    ''' </summary>
    Private ReadOnly Host As New Form With {.Name = "frmTwo"}
    Private ReadOnly Bar As New DI5_NavigationBar
    Private ReadOnly Selected As New List(Of String)
    ''' <summary>
    ''' Each row holds a form name and then its caption. Events and diprop_SelectedItem report
    ''' column 0, and cmbGoto shows column 1. xUnit builds a new instance for each test, so the edit
    ''' at 164 stays inside one test.
    ''' </summary>
    Private ReadOnly Forms(,) As String = {{"frmOne", "Step one"}, {"frmTwo", "Second step"}, {"frmThree", "Third"}}

    Public Sub New()
        Host.Controls.Add(Bar)
        ' Selected records every name the bar raises, in order. This includes the name raised when
        ' setting the forms preselects the host's row.
        AddHandler Bar.DINav_FormSelection_Changed, Sub(sFormName) Selected.Add(sFormName)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the form also disposes the bar, because the bar is one of the form's child
        ' controls.
        Host.Dispose()
    End Sub

    ''' <summary>
    ''' Measures text in the bar's font on the Graphics of a 1x1 bitmap, and CInt rounds the result.
    ''' The width assertions add fixed padding to this value.
    ''' </summary>
    Private Function MeasuredWidth(ByVal sText As String) As Integer
        Using oBitMap As New Bitmap(1, 1), oGraph As Graphics = Graphics.FromImage(oBitMap)
            Return CInt(oGraph.MeasureString(sText, Bar.Font).Width)
        End Using
    End Function

    ''' <summary>
    ''' The five controls plus 34 pixels of gaps fill the panel, and the panel ends 10 pixels inside
    ''' GroupBox1. For example, widths of 75, 75, 100, 75 and 75 expect a panel 434 pixels wide.
    ''' </summary>
    Private Sub AssertAligned()
        Dim iSum As Integer = Bar.cmdCancel.Width + Bar.cmdPrevious.Width + Bar.cmbGoto.Width + Bar.cmdNext.Width + Bar.cmdFinish.Width
        Assert.Equal(iSum + 34, Bar.panel_NavigationBar.Width)
        Assert.Equal(Bar.GroupBox1.Width - 10, Bar.panel_NavigationBar.Right)
    End Sub

    Private Function Enabled() As Boolean()
        Return {Bar(DI5_NavigationBar.ButtonType.BUT_CANCEL), Bar(DI5_NavigationBar.ButtonType.BUT_PREVIOUS),
                Bar(DI5_NavigationBar.ButtonType.BUT_NEXT), Bar(DI5_NavigationBar.ButtonType.BUT_FINISH)}
    End Function

    <Fact> Public Sub Load_ReplacesDesignerTextsAndAligns()
        ' Showing the form fires Load, which the test expects to replace the designer captions and
        ' lay the buttons out.
        Host.Show()
        Assert.Equal({"Cancel", "Back", "Next", "Finish"}, {Bar.cmdCancel.Text, Bar.cmdPrevious.Text, Bar.cmdNext.Text, Bar.cmdFinish.Text})
        AssertAligned()
    End Sub

    <Fact> Public Sub Buttons_RaiseTheirEvents()
        Dim Clicked As New List(Of String)
        AddHandler Bar.DINav_Cancel_Clicked, Sub() Clicked.Add("Cancel")
        AddHandler Bar.DINav_Previous_Clicked, Sub() Clicked.Add("Previous")
        AddHandler Bar.DINav_Next_Clicked, Sub() Clicked.Add("Next")
        AddHandler Bar.DINav_Finish_Clicked, Sub() Clicked.Add("Finish")
        Host.Show()
        For Each oButton In {Bar.cmdCancel, Bar.cmdPrevious, Bar.cmdNext, Bar.cmdFinish}
            oButton.PerformClick()
        Next
        Assert.Equal({"Cancel", "Previous", "Next", "Finish"}, Clicked)
    End Sub

    <Fact> Public Sub SetForms_ListsCaptionsSizesAndPreselectsTheParent()
        ' Only the third caption is lengthened, so it is the widest and sets the width of cmbGoto:
        ' its measured width, plus 4, plus 20.
        Forms(2, 1) = "A third step with a rather long caption"
        Bar.diprop_SetForms = Forms
        Assert.Equal({"Step one", "Second step", Forms(2, 1)}, Bar.cmbGoto.Items.Cast(Of Object).Select(Function(o) o.ToString()))
        Assert.Equal(MeasuredWidth(Forms(2, 1)) + 4 + 20, Bar.cmbGoto.Width)
        Assert.Equal("Second step", Bar.cmbGoto.Text)
        Assert.Equal({"frmTwo"}, Selected)
        Assert.Equal({True, True, True, True}, Enabled())
        AssertAligned()
    End Sub

    <Fact> Public Sub SetForms_DisablesPreviousOnFirstAndNextOnLastOrEmpty()
        Host.Name = "frmOne"
        Bar.diprop_SetForms = Forms
        Assert.Equal({True, False, True, True}, Enabled())
        ' Previous is turned back on by hand, so the next check shows that the frmThree list
        ' disables only Next.
        Bar(DI5_NavigationBar.ButtonType.BUT_PREVIOUS) = True
        Host.Name = "frmThree"
        Bar.diprop_SetForms = Forms
        Assert.Equal({True, True, False, True}, Enabled())
        Bar(DI5_NavigationBar.ButtonType.BUT_NEXT) = True
        ' This array has zero rows and two columns. The expected result disables Next again, even
        ' though it was just re-enabled.
        Bar.diprop_SetForms = New String(-1, 1) {}
        Assert.Empty(Bar.cmbGoto.Items)
        Assert.Equal({True, True, False, True}, Enabled())
    End Sub

    <Fact> Public Sub SetForms_IgnoresNothing()
        Bar.diprop_SetForms = Forms
        ' Setting Nothing is expected to keep the earlier list and selection.
        Bar.diprop_SetForms = Nothing
        Assert.Equal(3, Bar.cmbGoto.Items.Count)
        Assert.Equal("frmTwo", Bar.diprop_SelectedItem)
    End Sub

    <Fact> Public Sub Goto_RaisesTheChosenFormName()
        Bar.diprop_SetForms = Forms
        ' The selection adds frmThree after the frmTwo raised by the preselection.
        Bar.cmbGoto.SelectedIndex = 2
        Assert.Equal({"frmTwo", "frmThree"}, Selected)
    End Sub

    <Fact> Public Sub SelectedItem_ReadsAndSelectsIgnoringCase()
        Assert.Null(Bar.diprop_SelectedItem)
        Bar.diprop_SetForms = Forms
        Assert.Equal("frmTwo", Bar.diprop_SelectedItem)
        ' The lookup ignores case, but reading the property back returns the spelling stored in
        ' Forms.
        Bar.diprop_SelectedItem = "FRMTHREE"
        Assert.Equal("frmThree", Bar.diprop_SelectedItem)
        Assert.Equal("Third", Bar.cmbGoto.Text)
    End Sub

    <Fact> Public Sub SelectedItem_UnknownOrNothingLeavesSelection()
        Bar.diprop_SetForms = Forms
        Bar.diprop_SelectedItem = "frmUnknown"
        Bar.diprop_SelectedItem = Nothing
        Assert.Equal("frmTwo", Bar.diprop_SelectedItem)
    End Sub

    <Fact> Public Sub Captions_WithToolTipsOnChangeTheToolTipAndLoadCopiesThem()
        ' While tooltips are on, the setter changes only the tooltip; the button text changes when
        ' Load runs.
        Bar.diprop_NextText = "Onward"
        Assert.Equal("Onward", Bar.ToolTip1.GetToolTip(Bar.cmdNext))
        Assert.Equal("Next", Bar.cmdNext.Text)
        Host.Show()
        Assert.Equal("Onward", Bar.cmdNext.Text)
    End Sub

    <Fact> Public Sub Captions_WithToolTipsOffResizeButtonsAndRealign()
        Host.Show()
        Bar.diprop_ShowtoolTip = False
        ' With tooltips off, "Go" is narrower than the minimum width, so Cancel gets
        ' diprop_ButtonWidthMin. The long Finish caption gets its measured width plus 4, and its
        ' tooltip is cleared.
        Bar.diprop_CancelText = "Go"
        Bar.diprop_FinishText = "Finish the whole wizard now"
        Assert.Equal({"Go", "Finish the whole wizard now"}, {Bar.cmdCancel.Text, Bar.cmdFinish.Text})
        Assert.Equal(Bar.diprop_ButtonWidthMin, Bar.cmdCancel.Width)
        Assert.Equal(MeasuredWidth(Bar.cmdFinish.Text) + 4, Bar.cmdFinish.Width)
        Assert.Equal("", Bar.ToolTip1.GetToolTip(Bar.cmdFinish))
        AssertAligned()
    End Sub

    <Fact> Public Sub EnableButton_SetsEachAndIgnoresOthers()
        Bar(DI5_NavigationBar.ButtonType.BUT_CANCEL) = False
        Bar(DI5_NavigationBar.ButtonType.BUT_FINISH) = False
        Assert.Equal({False, True, True, False}, Enabled())
        ' The values 5 and 0 match none of the four buttons. Setting them changes nothing, and
        ' reading one returns False.
        Bar(CType(5, DI5_NavigationBar.ButtonType)) = False
        Assert.False(Bar(CType(0, DI5_NavigationBar.ButtonType)))
        Assert.Equal({False, True, True, False}, Enabled())
    End Sub

    <Fact> Public Sub RTL_MirrorsThePanelOnlyWhenSetBeforeForms()
        ' CreateParams is protected, so it is read through reflection to test the WS_EX_LAYOUTRTL
        ' bit.
        Dim ExStyle = Function() CType(GetType(RTLPanel).GetProperty("CreateParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Bar.panel_NavigationBar), CreateParams).ExStyle
        Host.Show()
        Bar.diprop_SetForms = Forms
        Assert.Equal(AnchorStyles.Right, Bar.panel_NavigationBar.Anchor)
        Assert.Equal(RightToLeft.No, Bar.cmbGoto.RightToLeft)
        Assert.Equal(0, ExStyle() And &H400000)
        ' Mirrored recreates a handle that already exists, so a different handle afterwards shows
        ' that the new style reached the live panel.
        Dim hBefore As IntPtr = Bar.panel_NavigationBar.Handle
        Bar.diprop_RTL = True
        ' RTL takes effect only when forms are set after it, so the list is set again. The panel
        ' is then anchored left, 10 pixels from the edge.
        Bar.diprop_SetForms = Forms
        Assert.Equal(RightToLeft.Yes, Bar.cmbGoto.RightToLeft)
        Assert.Equal(AnchorStyles.Left, Bar.panel_NavigationBar.Anchor)
        Assert.Equal(10, Bar.panel_NavigationBar.Left)
        Assert.True(Bar.panel_NavigationBar.Mirrored)
        Assert.Equal(&H400000, ExStyle() And &H400000)
        Assert.NotEqual(hBefore, Bar.panel_NavigationBar.Handle)
    End Sub

End Class
