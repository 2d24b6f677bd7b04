' Paints Windows Forms MenuItem objects drawn by their owner, with measure and draw routines for
' drop-down items and for top-level menu bar items. Callers pass the event arguments and the item
' from their MeasureItem and DrawItem handlers. Module-level colors, the separator width and one
' shared font set the look of every item. Measuring and drawing of drop-down items both go through
' GetRealText, so widths include the shortcut after a tab, and an item whose text is "-" is sized
' and painted as a separator.
Imports System
Imports System.Windows.Forms
Imports System.Drawing

Module IconsMenuMain
    Private colorTrans As System.Drawing.ColorTranslator
    ''' <summary>
    ''' Fills the 20-pixel strip at the left of drop-down items and separators, and the background
    ''' of a selected menu bar item.
    ''' </summary>
    Public SideBarColor As System.Drawing.Color = System.Drawing.Color.LightGray
    ''' <summary>
    ''' RGB puts red in the low byte, the layout FromWin32 reads, so this gives red 255, green 251,
    ''' blue 247.
    ''' </summary>
    Public MenuBackColor As System.Drawing.Color = System.Drawing.ColorTranslator.FromWin32(RGB(255, 251, 247))
    ''' <summary>
    ''' Used as the separator item's height in MeasureItems, not as a line thickness.
    ''' </summary>
    Public MenuSeparatorWidth As Integer = 1
    ''' <summary>
    ''' Color is a structure, so this copies SideBarColor once at start-up; later changes to
    ''' SideBarColor do not reach the separator line (a separator's sidebar takes SideBarColor).
    ''' </summary>
    Public MenuSeparatorColor As System.Drawing.Color = SideBarColor
    ''' <summary>
    ''' Both gradient ends are equal, so a selected item gets a flat fill; the menu bar's hot item
    ''' uses only the left color.
    ''' </summary>
    Public SelectedGradientLeft As System.Drawing.Color = System.Drawing.ColorTranslator.FromWin32(RGB(181, 190, 214))
    Public SelectedGradientRight As System.Drawing.Color = System.Drawing.ColorTranslator.FromWin32(RGB(181, 190, 214))


    ''' <summary>
    ''' A plain "-" text marks a separator, whose height comes from MenuSeparatorWidth. The extra 25
    ''' matches the 25-pixel text offset in DrawItems; text measuring 80 gives a width of 105.
    ''' </summary>
    Public Sub MeasureItems(ByVal EvMeasureItem As System.Windows.Forms.MeasureItemEventArgs, ByVal Mi As System.Windows.Forms.MenuItem)
        Dim sf As New System.Drawing.StringFormat()
        sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
        ' The tab that GetRealText puts before the shortcut lines up at 60 pixels. DrawItems uses
        ' the same settings, so the measured and painted text agree.
        sf.SetTabStops(60, New Single() {0})
        If (Not GetRealText(Mi) = "-") Then
            EvMeasureItem.ItemHeight = 25
        Else
            EvMeasureItem.ItemHeight = MenuSeparatorWidth
        End If
        ' The 10000 layout width is large enough that the text is measured on one line.
        EvMeasureItem.ItemWidth = CInt(EvMeasureItem.Graphics.MeasureString(GetRealText(Mi), m_Font, 10000, sf).Width) + 25
        sf.Dispose()
        sf = Nothing
    End Sub


    ''' <summary>
    ''' Shared by every measure and draw routine here and kept for the life of the module.
    ''' </summary>
    Private m_Font As System.Drawing.Font = _
       New System.Drawing.Font("Arial", 8.5F)

    ''' <summary>
    ''' The background fill covers the item bounds and the sidebar, so the icon, and then the check
    ''' frame and mark, are drawn after it.
    ''' </summary>
    Public Sub DrawItems(ByVal EvDrawItems As System.Windows.Forms.DrawItemEventArgs, ByVal Mi As System.Windows.Forms.MenuItem, ByVal m_Icon As Icon)

        If (Not GetRealText(Mi) = "-") Then
            Dim MyRect As Rectangle = EvDrawItems.Bounds
            MyRect.X += 1
            Dim brush As System.Drawing.Brush
            Dim DrawSelected As Boolean
            ' The And leaves a nonzero value only when the Selected flag is set, and that value
            ' counts as True.
            If (EvDrawItems.State And DrawItemState.Selected) Then
                brush = New Drawing2D.LinearGradientBrush(MyRect, SelectedGradientLeft, SelectedGradientRight, Drawing2D.LinearGradientMode.Horizontal)
                ' The fill is inset one pixel from the shifted rectangle, while the outline starts
                ' at X - 1, the item's own left edge.
                EvDrawItems.Graphics.FillRectangle(brush, MyRect.X + 1, MyRect.Y + 1, MyRect.Width - 1, MyRect.Height - 3)

                EvDrawItems.Graphics.DrawRectangle(Pens.Black, MyRect.X - 1, MyRect.Y + 1, MyRect.Width - 1, MyRect.Height - 3)
                If m_Icon IsNot Nothing Then
                    ' The icon sits at (2, 3) when selected and at (3, 4) otherwise, so it moves
                    ' one pixel up and left on highlight.
                    EvDrawItems.Graphics.DrawIcon(m_Icon, EvDrawItems.Bounds.Left + 2, EvDrawItems.Bounds.Top + 3)
                End If

                DrawSelected = True
            Else
                brush = New System.Drawing.SolidBrush(MenuBackColor)
                EvDrawItems.Graphics.FillRectangle(brush, MyRect)
                Using sideBar As New System.Drawing.SolidBrush(SideBarColor)
                    ' The sidebar is drawn from x 0, not from Bounds.Left, and is 20 pixels wide.
                    EvDrawItems.Graphics.FillRectangle(sideBar, 0, EvDrawItems.Bounds.Top, 20, EvDrawItems.Bounds.Height)
                End Using
                If m_Icon IsNot Nothing Then
                    EvDrawItems.Graphics.DrawIcon(m_Icon, EvDrawItems.Bounds.Left + 3, EvDrawItems.Bounds.Top + 4)
                End If
            End If


            ' Both fills' brushes are released.
            brush.Dispose()
            brush = Nothing

            ' A checked item with an icon gets two nested square frames around the icon instead of
            ' a check mark.
            If m_Icon IsNot Nothing Then
                If Mi.Checked = True Then
                    Dim PenColor As Pen
                    If Mi.Enabled = False Then
                        PenColor = New Pen(Color.DarkGray)
                    Else
                        PenColor = New Pen(Color.Gray)
                    End If
                    EvDrawItems.Graphics.DrawRectangle(PenColor, 1, EvDrawItems.Bounds.Top, 20, 20)
                    EvDrawItems.Graphics.DrawRectangle(PenColor, 3, EvDrawItems.Bounds.Top + 2, 16, 16)
                    PenColor.Dispose()
                End If
            Else
                If Mi.Checked = True Then
                    Dim PenColor As Pen
                    If Mi.Enabled = False Then
                        PenColor = New Pen(Color.DarkGray)
                    Else
                        PenColor = New Pen(Color.Gray)
                    End If
                    EvDrawItems.Graphics.DrawRectangle(PenColor, 1, EvDrawItems.Bounds.Top, 20, 20)
                    PenColor.Dispose()

                    ' The three points make a check mark running down from (15, top+6) to (8,
                    ' top+13) and then up to (5, top+10).
                    Dim MyArray(2) As Point
                    MyArray(0) = New Point(15, EvDrawItems.Bounds.Top + 6)
                    MyArray(1) = New Point(8, EvDrawItems.Bounds.Top + 13)
                    MyArray(2) = New Point(5, EvDrawItems.Bounds.Top + 10)
                    If Mi.Enabled = True Then
                        EvDrawItems.Graphics.DrawLines(Pens.Black, MyArray)
                    Else
                        EvDrawItems.Graphics.DrawLines(Pens.Gray, MyArray)
                    End If
                End If
            End If

            Dim sf As New System.Drawing.StringFormat()
            sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
            sf.SetTabStops(60, New Single() {0})

            If (Mi.Enabled) Then
                brush = New System.Drawing.SolidBrush(Color.Black)
            Else
                brush = New System.Drawing.SolidBrush(Color.Gray)
            End If

            ' The 25-pixel offset keeps the text clear of the sidebar and matches the extra 25
            ' added in MeasureItems.
            EvDrawItems.Graphics.DrawString(GetRealText(Mi), m_Font, brush, EvDrawItems.Bounds.Left + 25, EvDrawItems.Bounds.Top + 4, sf)
            brush.Dispose()
            brush = Nothing
            sf.Dispose()
            sf = Nothing
        Else
            ' The background is filled first, the separator color covers x 30 to the right edge
            ' over the item's height (MenuSeparatorWidth), and the sidebar is painted last over
            ' its 20 pixels.
            EvDrawItems.Graphics.FillRectangle(New System.Drawing.SolidBrush(MenuBackColor), 0, EvDrawItems.Bounds.Top, EvDrawItems.Bounds.Width, EvDrawItems.Bounds.Height)
            EvDrawItems.Graphics.FillRectangle(New System.Drawing.SolidBrush(MenuSeparatorColor), 30, EvDrawItems.Bounds.Top, EvDrawItems.Bounds.Width, EvDrawItems.Bounds.Height)

            ' Draw the sidebar
            EvDrawItems.Graphics.FillRectangle(New System.Drawing.SolidBrush(SideBarColor), 0, EvDrawItems.Bounds.Top, 20, EvDrawItems.Bounds.Height)
        End If
    End Sub

    ''' <summary>
    ''' With Text "&amp;Open", Shortcut CtrlO and ShowShortcut True, the result is "&amp;Open", a
    ''' tab, then the converter's name for the key, such as "Ctrl+O". Without a shortcut the text is
    ''' returned unchanged.
    ''' </summary>
    Public Function GetRealText(ByVal Mi As System.Windows.Forms.MenuItem) As String
        Dim text As String = Mi.Text

        ' We append the ShortCut text
        If Mi.ShowShortcut And Mi.Shortcut <> System.Windows.Forms.Shortcut.None Then
            ' Shortcut values are key combinations, so casting to Keys lets KeysConverter name
            ' them.
            Dim key As System.Windows.Forms.Keys = CType(Mi.Shortcut, System.Windows.Forms.Keys)
            text = text + Convert.ToChar(System.Windows.Forms.Keys.Tab) + New KeysConverter().ConvertToString(key)
        End If

        Return text
    End Function

    ''' <summary>
    ''' Menu bar items take a fixed height of 25 and the measured text width minus 2, with no room
    ''' for an icon or sidebar; text measuring 40 gives a width of 38.
    ''' </summary>
    Public Sub measureMenuBarItem(ByVal EvMeasureItem As System.Windows.Forms.MeasureItemEventArgs, ByVal Mi As System.Windows.Forms.MenuItem)
        Dim sf As New System.Drawing.StringFormat()
        sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
        sf.SetTabStops(60, New Single() {0})
        EvMeasureItem.ItemHeight = 25
        EvMeasureItem.ItemWidth = CInt(EvMeasureItem.Graphics.MeasureString(GetRealText(Mi), m_Font, 10000, sf).Width) - 2
        sf.Dispose()
        sf = Nothing
    End Sub


    ''' <summary>
    ''' HotLight is tested before Selected, so an item with both flags is painted as hot. In every
    ''' state the text is black at (Left+6, Top+3) and uses Mi.Text without a StringFormat, unlike
    ''' DrawItems.
    ''' </summary>
    Public Sub drawMenuBarItem( _
      ByVal e As System.Windows.Forms.DrawItemEventArgs, _
      ByVal Mi As System.Windows.Forms.MenuItem)

        If (e.State And DrawItemState.HotLight) <> 0 Then

            e.Graphics.FillRectangle( _
              New System.Drawing.SolidBrush(SelectedGradientLeft), _
              e.Bounds.X + 1, e.Bounds.Y, e.Bounds.Width - 1, _
              e.Bounds.Height - 1)


            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, _
              e.Bounds.X + 1, e.Bounds.Y, e.Bounds.Width - 1, _
              e.Bounds.Height - 1)

            e.Graphics.DrawString(Mi.Text, m_Font, _
            System.Drawing.Brushes.Black, e.Bounds.Left + _
             6, e.Bounds.Top + 3)

        ElseIf (e.State And DrawItemState.Selected) <> 0 Then

            e.Graphics.FillRectangle( _
              New System.Drawing.SolidBrush(SideBarColor), _
               e.Bounds.X + 1, e.Bounds.Y + 1, e.Bounds.Width - 1, _
               e.Bounds.Height - 1)

            ' The selected item gets a left, right and top edge but no bottom edge.
            e.Graphics.DrawLine(System.Drawing.Pens.Black, _
             e.Bounds.Left + 1, e.Bounds.Top, e.Bounds.Left + 1, _
             e.Bounds.Bottom - 1)

            e.Graphics.DrawLine(System.Drawing.Pens.Black, _
             (e.Bounds.Left + 1) + (e.Bounds.Width - 1), _
             e.Bounds.Top + 1, (e.Bounds.Left + 1) + _
             (e.Bounds.Width - 1), e.Bounds.Bottom - 1)


            e.Graphics.DrawLine(System.Drawing.Pens.Black, _
               e.Bounds.Left + 1, e.Bounds.Top, (e.Bounds.Left + 1) + _
               (e.Bounds.Width - 1), e.Bounds.Top)

            e.Graphics.DrawString(Mi.Text, m_Font, _
            System.Drawing.Brushes.Black, e.Bounds.Left + _
             6, e.Bounds.Top + 3)

        Else 'Other States  
            ' Other states fill with the system control color, one pixel wider than the bounds.
            e.Graphics.FillRectangle( _
            System.Drawing.SystemBrushes.Control, _
            e.Bounds.X, e.Bounds.Y, e.Bounds.Width + 1, e.Bounds.Height)

            e.Graphics.DrawString(Mi.Text, m_Font, _
            System.Drawing.Brushes.Black, e.Bounds.Left + _
             6, e.Bounds.Top + 3)

        End If

    End Sub  'drawMenuBarItem  

End Module
