''' <summary>
''' Each test drives the control as a form holds it: added to a Form's Controls, which fills the
''' list through InitLayout.
''' </summary>
<TestFixture>
Public Class FarbComboBoxTests

    ''' <summary>
    ''' Both fields are rebuilt before every test, so no selection or handler carries from one test
    ''' to the next.
    ''' </summary>
    Private form As Form
    Private combo As FarbComboBox.FarbComboBox

    ''' <summary>
    ''' Lets a test call the protected OnDrawItem.
    ''' </summary>
    Private Class DrawableCombo
        Inherits FarbComboBox.FarbComboBox

        ''' <summary>
        ''' Forwards to the protected OnDrawItem, so a test can paint one list position onto any
        ''' Graphics it owns.
        ''' </summary>
        Sub Draw(ByVal e As DrawItemEventArgs)
            OnDrawItem(e)
        End Sub
    End Class

    <SetUp>
    Sub PutOnForm()
        form = New Form
        ' Created as DrawableCombo so the swatch test can cast it back and call Draw.
        combo = New DrawableCombo
        form.Controls.Add(combo)
    End Sub

    <TearDown>
    Sub CloseForm()
        ' Disposing the form also disposes the combo it holds.
        form.Dispose()
    End Sub

    <Test>
    Sub ListHoldsNumberedSwatchEntriesOnce()
        Assert.That(combo.DropDownStyle, [Is].EqualTo(ComboBoxStyle.DropDownList))
        Assert.That(combo.DrawMode, [Is].EqualTo(DrawMode.OwnerDrawFixed))
        ' Removing and re-adding runs the fill again; a count of 73 rather than 146 shows the list
        ' is not filled twice.
        form.Controls.Remove(combo)
        form.Controls.Add(combo)
        Assert.That(combo.Items.Count, [Is].EqualTo(73))
        Assert.That(combo.Items(0), [Is].EqualTo("1"))
        Assert.That(combo.Items(72), [Is].EqualTo("73"))
    End Sub

    <Test>
    Sub SwatchIsTheColourSelectedColorGivesAtThatPosition()
        Using picture As New Bitmap(4, 4), g As Graphics = Graphics.FromImage(picture)
            ' Starting at -1 covers drawing with no item, where the pixel must keep the black it
            ' was cleared to.
            For i As Integer = -1 To combo.Items.Count - 1
                g.Clear(Color.Black)
                CType(combo, DrawableCombo).Draw(New DrawItemEventArgs(g, combo.Font, New Rectangle(0, 0, 4, 4), i, DrawItemState.None))
                ' Selecting after drawing lets SelectedColor report the colour for this position,
                ' which the corner pixel (3,3) must match.
                combo.SelectedIndex = i
                Dim expected As Color = If(i = -1, Color.Black, combo.SelectedColor)
                Assert.That(picture.GetPixel(3, 3).ToArgb, [Is].EqualTo(expected.ToArgb), "position " & i)
            Next
        End Using
    End Sub

    <Test>
    Sub SelectedColorFollowsSelectedIndex()
        combo.SelectedIndex = 2
        Assert.That(combo.SelectedColor, [Is].EqualTo(Color.Aqua))
        combo.SelectedIndex = 47
        Assert.That(combo.SelectedColor, [Is].EqualTo(Color.Orange))
        combo.SelectedIndex = -1
        ' With nothing selected, SelectedColor reports White.
        Assert.That(combo.SelectedColor, [Is].EqualTo(Color.White))
    End Sub

    <Test>
    Sub SelectedColorChangeCarriesTheNewColourAfterSelectedIndexChanged()
        Dim seen As New List(Of String)
        AddHandler combo.SelectedIndexChanged, Sub(sender, e) seen.Add("index")
        AddHandler combo.SelectedColorChange,
            Sub(sender, e)
                Assert.That(sender, [Is].SameAs(combo))
                seen.Add(e.SelectedColor.Name)
            End Sub
        combo.SelectedIndex = 47
        combo.SelectedIndex = -1
        ' Each index change raises SelectedIndexChanged first, then SelectedColorChange with the
        ' new colour's name.
        Assert.That(seen, [Is].EqualTo({"index", "Orange", "index", "White"}))
    End Sub

    <Test>
    Sub SettingSelectedColorSelectsItsFirstPositionOnce()
        Dim raised As New List(Of Color)
        AddHandler combo.SelectedColorChange, Sub(sender, e) raised.Add(e.SelectedColor)
        combo.SelectedColor = Color.Orange
        Assert.That(combo.SelectedIndex, [Is].EqualTo(47))
        Assert.That(raised, [Is].EqualTo({Color.Orange}))
        combo.SelectedColor = Color.Cyan
        ' Aqua at position 2 has the same ARGB value as Cyan, so landing on 9 shows a match needs
        ' the same named colour, not just the same ARGB.
        Assert.That(combo.SelectedIndex, [Is].EqualTo(9))
    End Sub

    <Test>
    Sub SettingAColourNoPositionHasClearsTheSelection()
        combo.SelectedIndex = 2
        ' Red is at no position, so the selection is cleared and SelectedColor falls back to
        ' White.
        combo.SelectedColor = Color.Red
        Assert.That(combo.SelectedIndex, [Is].EqualTo(-1))
        Assert.That(combo.SelectedColor, [Is].EqualTo(Color.White))
        Using empty As New FarbComboBox.FarbComboBox
            ' This combo is never added to a form, so its list stays empty and any colour leaves
            ' the index at -1.
            empty.SelectedColor = Color.Orange
            Assert.That(empty.SelectedIndex, [Is].EqualTo(-1))
        End Using
    End Sub

End Class
