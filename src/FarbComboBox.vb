''' <summary>
''' Shows a drop-down list of solid color swatches and reports the chosen one as a
''' System.Drawing.Color. The constructor turns on fixed-height owner drawing with a non-editable
''' list. InitLayout fills the list with 73 text entries, and OnDrawItem paints each position with a
''' fixed named brush. The SelectedColor getter reads the same position-to-color table, and its
''' setter finds a color's position by probing that getter on a throwaway instance. Every change of
''' SelectedIndex, by the user or by the setter, ends in OnSelectedIndexChanged, which raises
''' SelectedColorChange with the color for the new position.
''' </summary>
Public Class FarbComboBox

    Sub New()
        MyBase.New()
        InitializeComponent()
        ' OwnerDrawFixed makes the control call OnDrawItem for every entry at one shared height,
        ' which is what turns the plain text entries into color swatches.
        DrawMode = DrawMode.OwnerDrawFixed
        ' DropDownList stops the user from typing free text, so a selection is always one of the
        ' listed positions or none (-1).
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    ''' <summary>
    ''' The entries exist only to give the list its positions. Their text ("1" to "73", so position
    ''' i holds the text of i+1) is never shown, because OnDrawItem fills each row with color and
    ''' writes no text. Clearing first keeps the count at 73 if this runs again, but clearing also
    ''' drops any selection made before it.
    ''' </summary>
    Protected Overrides Sub InitLayout()
        Dim i As Integer
        Items.Clear()
        ' The loop yields positions 0 to 72, which both color tables cover. A position beyond
        ' those tables would draw as nothing and read back as White.
        For i = 1 To 73
            Items.Add(i.ToString)
        Next i
    End Sub

    ''' <summary>
    ''' Each row is painted by filling e.Bounds with the brush for e.Index, and with a drop-down
    ''' list this also applies to the closed box showing the current pick. Nothing else is drawn: no
    ''' text, no highlight for the hovered row and no focus rectangle, so the fill is the whole
    ''' item. For e.Index = -1, which is passed when nothing is selected, no branch matches and the
    ''' area is left as it is.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)

        ' The brush order here must stay identical to the color order in the SelectedColor getter.
        ' For example, position 18 paints Gold here and returns Color.Gold there; if the two
        ' orders differed, the box would show one color and report another.
        If e.Index = 0 Then
            e.Graphics.FillRectangle(Brushes.AliceBlue, e.Bounds)
        ElseIf e.Index = 1 Then
            e.Graphics.FillRectangle(Brushes.AntiqueWhite, e.Bounds)
        ElseIf e.Index = 2 Then
            e.Graphics.FillRectangle(Brushes.Aqua, e.Bounds)
        ElseIf e.Index = 3 Then
            e.Graphics.FillRectangle(Brushes.Aquamarine, e.Bounds)
        ElseIf e.Index = 4 Then
            e.Graphics.FillRectangle(Brushes.Azure, e.Bounds)
        ElseIf e.Index = 5 Then
            e.Graphics.FillRectangle(Brushes.Beige, e.Bounds)
        ElseIf e.Index = 6 Then
            e.Graphics.FillRectangle(Brushes.Bisque, e.Bounds)
        ElseIf e.Index = 7 Then
            e.Graphics.FillRectangle(Brushes.BlanchedAlmond, e.Bounds)
        ElseIf e.Index = 8 Then
            e.Graphics.FillRectangle(Brushes.Cornsilk, e.Bounds)
        ElseIf e.Index = 9 Then
            e.Graphics.FillRectangle(Brushes.Cyan, e.Bounds)
        ElseIf e.Index = 10 Then
            e.Graphics.FillRectangle(Brushes.DarkGray, e.Bounds)
        ElseIf e.Index = 11 Then
            e.Graphics.FillRectangle(Brushes.DarkKhaki, e.Bounds)
        ElseIf e.Index = 12 Then
            e.Graphics.FillRectangle(Brushes.DarkSalmon, e.Bounds)
        ElseIf e.Index = 13 Then
            e.Graphics.FillRectangle(Brushes.DarkSeaGreen, e.Bounds)
        ElseIf e.Index = 14 Then
            e.Graphics.FillRectangle(Brushes.DarkTurquoise, e.Bounds)
        ElseIf e.Index = 15 Then
            e.Graphics.FillRectangle(Brushes.FloralWhite, e.Bounds)
        ElseIf e.Index = 16 Then
            e.Graphics.FillRectangle(Brushes.Gainsboro, e.Bounds)
        ElseIf e.Index = 17 Then
            e.Graphics.FillRectangle(Brushes.GhostWhite, e.Bounds)
        ElseIf e.Index = 18 Then
            e.Graphics.FillRectangle(Brushes.Gold, e.Bounds)
        ElseIf e.Index = 19 Then
            e.Graphics.FillRectangle(Brushes.GreenYellow, e.Bounds)
        ElseIf e.Index = 20 Then
            e.Graphics.FillRectangle(Brushes.Honeydew, e.Bounds)
        ElseIf e.Index = 21 Then
            e.Graphics.FillRectangle(Brushes.HotPink, e.Bounds)
        ElseIf e.Index = 22 Then
            e.Graphics.FillRectangle(Brushes.Ivory, e.Bounds)
        ElseIf e.Index = 23 Then
            e.Graphics.FillRectangle(Brushes.Khaki, e.Bounds)
        ElseIf e.Index = 24 Then
            e.Graphics.FillRectangle(Brushes.Lavender, e.Bounds)
        ElseIf e.Index = 25 Then
            e.Graphics.FillRectangle(Brushes.LavenderBlush, e.Bounds)
        ElseIf e.Index = 26 Then
            e.Graphics.FillRectangle(Brushes.LemonChiffon, e.Bounds)
        ElseIf e.Index = 27 Then
            e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)
        ElseIf e.Index = 28 Then
            e.Graphics.FillRectangle(Brushes.LightCoral, e.Bounds)
        ElseIf e.Index = 29 Then
            e.Graphics.FillRectangle(Brushes.LightCyan, e.Bounds)
        ElseIf e.Index = 30 Then
            e.Graphics.FillRectangle(Brushes.LightGoldenrodYellow, e.Bounds)
        ElseIf e.Index = 31 Then
            e.Graphics.FillRectangle(Brushes.LightGray, e.Bounds)
        ElseIf e.Index = 32 Then
            e.Graphics.FillRectangle(Brushes.LightGreen, e.Bounds)
        ElseIf e.Index = 33 Then
            e.Graphics.FillRectangle(Brushes.LightPink, e.Bounds)
        ElseIf e.Index = 34 Then
            e.Graphics.FillRectangle(Brushes.LightSalmon, e.Bounds)
        ElseIf e.Index = 35 Then
            e.Graphics.FillRectangle(Brushes.LightSeaGreen, e.Bounds)
        ElseIf e.Index = 36 Then
            e.Graphics.FillRectangle(Brushes.LightSkyBlue, e.Bounds)
        ElseIf e.Index = 37 Then
            e.Graphics.FillRectangle(Brushes.LightSteelBlue, e.Bounds)
        ElseIf e.Index = 38 Then
            e.Graphics.FillRectangle(Brushes.LightYellow, e.Bounds)
        ElseIf e.Index = 39 Then
            e.Graphics.FillRectangle(Brushes.Linen, e.Bounds)
        ElseIf e.Index = 40 Then
            e.Graphics.FillRectangle(Brushes.MediumAquamarine, e.Bounds)
        ElseIf e.Index = 41 Then
            e.Graphics.FillRectangle(Brushes.MediumSpringGreen, e.Bounds)
        ElseIf e.Index = 42 Then
            e.Graphics.FillRectangle(Brushes.MediumTurquoise, e.Bounds)
        ElseIf e.Index = 43 Then
            e.Graphics.FillRectangle(Brushes.MintCream, e.Bounds)
        ElseIf e.Index = 44 Then
            e.Graphics.FillRectangle(Brushes.MistyRose, e.Bounds)
        ElseIf e.Index = 45 Then
            e.Graphics.FillRectangle(Brushes.Moccasin, e.Bounds)
        ElseIf e.Index = 46 Then
            e.Graphics.FillRectangle(Brushes.OldLace, e.Bounds)
        ElseIf e.Index = 47 Then
            e.Graphics.FillRectangle(Brushes.Orange, e.Bounds)
        ElseIf e.Index = 48 Then
            e.Graphics.FillRectangle(Brushes.Orchid, e.Bounds)
        ElseIf e.Index = 49 Then
            e.Graphics.FillRectangle(Brushes.PaleGoldenrod, e.Bounds)
        ElseIf e.Index = 50 Then
            e.Graphics.FillRectangle(Brushes.PaleGreen, e.Bounds)
        ElseIf e.Index = 51 Then
            e.Graphics.FillRectangle(Brushes.PaleTurquoise, e.Bounds)
        ElseIf e.Index = 52 Then
            e.Graphics.FillRectangle(Brushes.PapayaWhip, e.Bounds)
        ElseIf e.Index = 53 Then
            e.Graphics.FillRectangle(Brushes.PeachPuff, e.Bounds)
        ElseIf e.Index = 54 Then
            e.Graphics.FillRectangle(Brushes.Pink, e.Bounds)
        ElseIf e.Index = 55 Then
            e.Graphics.FillRectangle(Brushes.Plum, e.Bounds)
        ElseIf e.Index = 56 Then
            e.Graphics.FillRectangle(Brushes.PowderBlue, e.Bounds)
        ElseIf e.Index = 57 Then
            e.Graphics.FillRectangle(Brushes.RosyBrown, e.Bounds)
        ElseIf e.Index = 58 Then
            e.Graphics.FillRectangle(Brushes.Salmon, e.Bounds)
        ElseIf e.Index = 59 Then
            e.Graphics.FillRectangle(Brushes.SandyBrown, e.Bounds)
        ElseIf e.Index = 60 Then
            e.Graphics.FillRectangle(Brushes.SeaShell, e.Bounds)
        ElseIf e.Index = 61 Then
            e.Graphics.FillRectangle(Brushes.Silver, e.Bounds)
        ElseIf e.Index = 62 Then
            e.Graphics.FillRectangle(Brushes.SkyBlue, e.Bounds)
        ElseIf e.Index = 63 Then
            e.Graphics.FillRectangle(Brushes.Snow, e.Bounds)
        ElseIf e.Index = 64 Then
            e.Graphics.FillRectangle(Brushes.SpringGreen, e.Bounds)
        ElseIf e.Index = 65 Then
            e.Graphics.FillRectangle(Brushes.Tan, e.Bounds)
        ElseIf e.Index = 66 Then
            e.Graphics.FillRectangle(Brushes.Thistle, e.Bounds)
        ElseIf e.Index = 67 Then
            e.Graphics.FillRectangle(Brushes.Tomato, e.Bounds)
        ElseIf e.Index = 68 Then
            e.Graphics.FillRectangle(Brushes.Turquoise, e.Bounds)
        ElseIf e.Index = 69 Then
            e.Graphics.FillRectangle(Brushes.Violet, e.Bounds)
        ElseIf e.Index = 70 Then
            e.Graphics.FillRectangle(Brushes.Wheat, e.Bounds)
        ElseIf e.Index = 71 Then
            e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.Bounds)
        ElseIf e.Index = 72 Then
            e.Graphics.FillRectangle(Brushes.Yellow, e.Bounds)
        ElseIf e.Index = 73 Then
            e.Graphics.FillRectangle(Brushes.YellowGreen, e.Bounds)
        End If
    End Sub

    ''' <summary>
    ''' The getter maps SelectedIndex to the same named color that OnDrawItem paints at that
    ''' position. The setter selects the position whose color equals Value, or clears the selection
    ''' if none does.
    ''' </summary>
    Public Property SelectedColor() As System.Drawing.Color

        Get
            ' With no selection SelectedIndex is -1, which matches no branch and falls through to
            ' White below. For example, position 72 returns Yellow.
            If SelectedIndex = 0 Then
                Return Color.AliceBlue
            ElseIf SelectedIndex = 1 Then
                Return Color.AntiqueWhite
            ElseIf SelectedIndex = 2 Then
                Return Color.Aqua
            ElseIf SelectedIndex = 3 Then
                Return Color.Aquamarine
            ElseIf SelectedIndex = 4 Then
                Return Color.Azure
            ElseIf SelectedIndex = 5 Then
                Return Color.Beige
            ElseIf SelectedIndex = 6 Then
                Return Color.Bisque
            ElseIf SelectedIndex = 7 Then
                Return Color.BlanchedAlmond
            ElseIf SelectedIndex = 8 Then
                Return Color.Cornsilk
            ElseIf SelectedIndex = 9 Then
                Return Color.Cyan
            ElseIf SelectedIndex = 10 Then
                Return Color.DarkGray
            ElseIf SelectedIndex = 11 Then
                Return Color.DarkKhaki
            ElseIf SelectedIndex = 12 Then
                Return Color.DarkSalmon
            ElseIf SelectedIndex = 13 Then
                Return Color.DarkSeaGreen
            ElseIf SelectedIndex = 14 Then
                Return Color.DarkTurquoise
            ElseIf SelectedIndex = 15 Then
                Return Color.FloralWhite
            ElseIf SelectedIndex = 16 Then
                Return Color.Gainsboro
            ElseIf SelectedIndex = 17 Then
                Return Color.GhostWhite
            ElseIf SelectedIndex = 18 Then
                Return Color.Gold
            ElseIf SelectedIndex = 19 Then
                Return Color.GreenYellow
            ElseIf SelectedIndex = 20 Then
                Return Color.Honeydew
            ElseIf SelectedIndex = 21 Then
                Return Color.HotPink
            ElseIf SelectedIndex = 22 Then
                Return Color.Ivory
            ElseIf SelectedIndex = 23 Then
                Return Color.Khaki
            ElseIf SelectedIndex = 24 Then
                Return Color.Lavender
            ElseIf SelectedIndex = 25 Then
                Return Color.LavenderBlush
            ElseIf SelectedIndex = 26 Then
                Return Color.LemonChiffon
            ElseIf SelectedIndex = 27 Then
                Return Color.LightBlue
            ElseIf SelectedIndex = 28 Then
                Return Color.LightCoral
            ElseIf SelectedIndex = 29 Then
                Return Color.LightCyan
            ElseIf SelectedIndex = 30 Then
                Return Color.LightGoldenrodYellow
            ElseIf SelectedIndex = 31 Then
                Return Color.LightGray
            ElseIf SelectedIndex = 32 Then
                Return Color.LightGreen
            ElseIf SelectedIndex = 33 Then
                Return Color.LightPink
            ElseIf SelectedIndex = 34 Then
                Return Color.LightSalmon
            ElseIf SelectedIndex = 35 Then
                Return Color.LightSeaGreen
            ElseIf SelectedIndex = 36 Then
                Return Color.LightSkyBlue
            ElseIf SelectedIndex = 37 Then
                Return Color.LightSteelBlue
            ElseIf SelectedIndex = 38 Then
                Return Color.LightYellow
            ElseIf SelectedIndex = 39 Then
                Return Color.Linen
            ElseIf SelectedIndex = 40 Then
                Return Color.MediumAquamarine
            ElseIf SelectedIndex = 41 Then
                Return Color.MediumSpringGreen
            ElseIf SelectedIndex = 42 Then
                Return Color.MediumTurquoise
            ElseIf SelectedIndex = 43 Then
                Return Color.MintCream
            ElseIf SelectedIndex = 44 Then
                Return Color.MistyRose
            ElseIf SelectedIndex = 45 Then
                Return Color.Moccasin
            ElseIf SelectedIndex = 46 Then
                Return Color.OldLace
            ElseIf SelectedIndex = 47 Then
                Return Color.Orange
            ElseIf SelectedIndex = 48 Then
                Return Color.Orchid
            ElseIf SelectedIndex = 49 Then
                Return Color.PaleGoldenrod
            ElseIf SelectedIndex = 50 Then
                Return Color.PaleGreen
            ElseIf SelectedIndex = 51 Then
                Return Color.PaleTurquoise
            ElseIf SelectedIndex = 52 Then
                Return Color.PapayaWhip
            ElseIf SelectedIndex = 53 Then
                Return Color.PeachPuff
            ElseIf SelectedIndex = 54 Then
                Return Color.Pink
            ElseIf SelectedIndex = 55 Then
                Return Color.Plum
            ElseIf SelectedIndex = 56 Then
                Return Color.PowderBlue
            ElseIf SelectedIndex = 57 Then
                Return Color.RosyBrown
            ElseIf SelectedIndex = 58 Then
                Return Color.Salmon
            ElseIf SelectedIndex = 59 Then
                Return Color.SandyBrown
            ElseIf SelectedIndex = 60 Then
                Return Color.SeaShell
            ElseIf SelectedIndex = 61 Then
                Return Color.Silver
            ElseIf SelectedIndex = 62 Then
                Return Color.SkyBlue
            ElseIf SelectedIndex = 63 Then
                Return Color.Snow
            ElseIf SelectedIndex = 64 Then
                Return Color.SpringGreen
            ElseIf SelectedIndex = 65 Then
                Return Color.Tan
            ElseIf SelectedIndex = 66 Then
                Return Color.Thistle
            ElseIf SelectedIndex = 67 Then
                Return Color.Tomato
            ElseIf SelectedIndex = 68 Then
                Return Color.Turquoise
            ElseIf SelectedIndex = 69 Then
                Return Color.Violet
            ElseIf SelectedIndex = 70 Then
                Return Color.Wheat
            ElseIf SelectedIndex = 71 Then
                Return Color.WhiteSmoke
            ElseIf SelectedIndex = 72 Then
                Return Color.Yellow
            ElseIf SelectedIndex = 73 Then
                Return Color.YellowGreen
            End If
            ' Reached for -1 and for any position outside the table. White is not in the table
            ' itself, so White is also what the getter reports after the setter is given a color
            ' it cannot find, including Color.White.
            Return Color.White
        End Get

        Set(ByVal Value As System.Drawing.Color)
            ' The positions are tried on a spare control holding the same entries, so the getter
            ' stays the only map from position to color and this control's index changes once.
            Dim i As Integer
            ' Stays -1 when nothing matches. Assigning -1 below clears the selection rather than
            ' throwing.
            Dim found As Integer = -1
            ' The spare is disposed at the end of the Using block. Nothing is attached to its
            ' SelectedColorChange, so probing positions on it raises no events for this control's
            ' subscribers.
            Using spare As New FarbComboBox
                ' Copying the entries gives the spare the same number of positions, which is all
                ' its getter needs; the entry text plays no part.
                For Each entry As Object In Items
                    spare.Items.Add(entry)
                Next
                ' Positions are tried from 0 upward and the loop stops at the first match, so if
                ' two positions ever held equal colors, the lower one would be selected.
                For i = 0 To spare.Items.Count - 1
                    spare.SelectedIndex = i
                    ' Color's equality operator decides the match. For example, Value = Color.Gold
                    ' stops the loop at i = 18, and that position is then selected here.
                    If spare.SelectedColor = Value Then
                        found = i
                        Exit For
                    End If
                Next i
            End Using
            ' This single assignment is the only index change made on this control, so subscribers
            ' see at most one selection change per set, whatever number of positions the spare
            ' tried.
            SelectedIndex = found
        End Set

    End Property

    ''' <summary>
    ''' Raised from OnSelectedIndexChanged after every index change, including a change to -1. In
    ''' that case the color it carries is White.
    ''' </summary>
    Public Event SelectedColorChange As SelectedColorChangeEventHandler
    ''' <summary>
    ''' Handlers receive the control as sender and a ColorChangeEventArgs whose SelectedColor holds
    ''' the color at the moment of the change.
    ''' </summary>
    Delegate Sub SelectedColorChangeEventHandler(ByVal sender As Object, ByVal e As ColorChangeEventArgs)

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
        ' Calling the base first lets ordinary SelectedIndexChanged handlers run before
        ' SelectedColorChange handlers.
        MyBase.OnSelectedIndexChanged(e)
        Dim par As New ColorChangeEventArgs
        ' The color is read through the getter after the index has changed, so it always matches
        ' the new SelectedIndex and the swatch OnDrawItem paints for it.
        par.SelectedColor = SelectedColor
        RaiseEvent SelectedColorChange(Me, par)
    End Sub

    ''' <summary>
    ''' Only forwards to the base, so the control's own painting is unchanged. The swatches
    ''' themselves come from OnDrawItem.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
    End Sub

End Class
