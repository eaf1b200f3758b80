Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing


''' <summary>
''' Owner-draw helpers that take the event args from MeasureItem and DrawItem handlers. Colours and
''' font are module-wide, so changing one changes every menu that uses them.
''' </summary>
Module IconsMenuMain
Private colorTrans As ColorTranslator

''' <summary>
''' RGB puts red in the low byte, which is the Win32 colour order, so FromWin32 gives R198 G214
''' B239.
''' </summary>
Public SideBarColor As Color = ColorTranslator.FromWin32(RGB(198, 214, 239))    'get sidebar color in win format

Public MenuBackColor As Color = ColorTranslator.FromWin32(RGB(255, 251, 247))

Public MenuSeperaterWidth As Integer = 1
''' <summary>
''' Separators and the sidebar share one colour.
''' </summary>
Public MenuSeperaterColor As Color = SideBarColor

Public SelectedGradientLeft As Color = ColorTranslator.FromWin32(RGB(255, 255, 255))

Public SelectedGradientRight As Color = ColorTranslator.FromWin32(RGB(198, 214, 239))

Private m_Font As Font = New Font("Arial", 8)
'--------------------------------------------------------------------------------------------------
'Measure Items for Icons Menu
'--------------------------------------------------------------------------------------------------
Public Sub MeasureItems(ByVal EvMeasureItem As MeasureItemEventArgs, ByVal Mi As MenuItem)
    Dim stringformat As StringFormat = New StringFormat

    stringformat.HotkeyPrefix = HotkeyPrefix.Show
    ' Text after a tab (the shortcut added by GetRealText) starts 60 px in.
    stringformat.SetTabStops(60, New Single() {0})

    If Not GetRealText(Mi) = "-" Then
        EvMeasureItem.ItemHeight = 23
    Else 'Set Height of Seperator to MenuSeperaterWidth
        EvMeasureItem.ItemHeight = MenuSeperaterWidth
    End If

    ' The extra 25 px matches the text offset of 25 in DrawItems, so 80 px of text gives a 105 px
    ' item. A layout width of 10000 keeps the text from wrapping while it is measured.
    EvMeasureItem.ItemWidth = CType(EvMeasureItem.Graphics.MeasureString(GetRealText(Mi), m_Font, 10000, stringformat).Width, Integer) + 25

    stringformat.Dispose()
    stringformat = Nothing
End Sub
'--------------------------------------------------------------------------------------------------
'Draw Items for Icons Menu
'--------------------------------------------------------------------------------------------------
Public Sub DrawItems(ByVal EvDrawItems As DrawItemEventArgs, ByVal Mi As MenuItem, ByVal m_Icon As Icon)
    Dim brush As Brush
    Dim disposeBrush As Boolean
    Dim buttonBounds As Rectangle
    Dim stringformat As StringFormat
    Dim borderDark As Pen
    Dim borderLight As Pen

    If Not GetRealText(Mi) = "-" Then  'when the item is no seperater

        If Not m_Icon Is Nothing Then

            If Not Mi.Checked Then
                EvDrawItems.Graphics.DrawIcon(m_Icon, EvDrawItems.Bounds.Left + 2, EvDrawItems.Bounds.Top + 2) 'draw icon
            Else 'draw icon with selection posibility
                EvDrawItems.Graphics.DrawIcon(m_Icon, EvDrawItems.Bounds.Left + 2, EvDrawItems.Bounds.Top + 2)

                If Not Mi.Enabled Then
                    borderLight = New Pen(Color.DarkGray)
                Else
                    borderLight = New Pen(Color.Gray)
                End If

                ' The 20x20 frame at x 1 lines up with the 20 px sidebar, and the inner 16x16
                ' frame surrounds the icon drawn at +2.
                EvDrawItems.Graphics.DrawRectangle(borderLight, 1, EvDrawItems.Bounds.Top, 20, 20)
                EvDrawItems.Graphics.DrawRectangle(borderLight, 3, EvDrawItems.Bounds.Top + 2, 16, 16)
            End If

        Else

            If Mi.Checked Then
                If Not Mi.Enabled Then
                    borderDark = New Pen(Color.DarkGray)
                Else
                    borderDark = New Pen(Color.Gray)
                End If

                EvDrawItems.Graphics.DrawRectangle(borderDark, 1, EvDrawItems.Bounds.Top, 20, 20)

                ' Three points give two strokes, from (15,6) down to (8,13) and then up to (5,10),
                ' relative to the item top.
                Dim checkMarkPoints(2) As Point
                checkMarkPoints(0) = New Point(15, EvDrawItems.Bounds.Top + 6)
                checkMarkPoints(1) = New Point(8, EvDrawItems.Bounds.Top + 13)
                checkMarkPoints(2) = New Point(5, EvDrawItems.Bounds.Top + 10)

                If Mi.Enabled Then
                    EvDrawItems.Graphics.DrawLines(New Pen(Color.Black), checkMarkPoints)
                Else
                    EvDrawItems.Graphics.DrawLines(New Pen(Color.Gray), checkMarkPoints)
                End If
            End If
        End If
        buttonBounds = EvDrawItems.Bounds
        buttonBounds.X += 1 'shift a little
        If (EvDrawItems.State And DrawItemState.Selected) = DrawItemState.Selected Then
            brush = New LinearGradientBrush(buttonBounds, SelectedGradientLeft, SelectedGradientRight, LinearGradientMode.Horizontal)
            EvDrawItems.Graphics.FillRectangle(brush, buttonBounds.X + 1, buttonBounds.Y + 1, buttonBounds.Width - 1, buttonBounds.Height - 3)
            EvDrawItems.Graphics.DrawRectangle(Pens.Black, buttonBounds.X - 1, buttonBounds.Y + 1, buttonBounds.Width - 1, buttonBounds.Height - 3)
            If Not m_Icon Is Nothing Then
                ' The gradient fill covers the icon drawn earlier, so it is drawn again, one pixel
                ' lower.
                EvDrawItems.Graphics.DrawIcon(m_Icon, EvDrawItems.Bounds.Left + 2, EvDrawItems.Bounds.Top + 3) 'draw icon
            End If
            disposeBrush = True
        Else
            brush = New SolidBrush(MenuBackColor)
            EvDrawItems.Graphics.FillRectangle(brush, buttonBounds)
            ' The sidebar is repainted after the background fill, which would otherwise cover it.
            ' The 20 must match the check frame and the separator's sidebar segment.
            EvDrawItems.Graphics.FillRectangle(New SolidBrush(SideBarColor), 0, EvDrawItems.Bounds.Top, 20, EvDrawItems.Bounds.Height)  '20 = Sidebarwidth ...change proportionally with width of sidebar
            If Not m_Icon Is Nothing Then
                ' The icon is drawn again because the background fill covers the earlier one.
                EvDrawItems.Graphics.DrawIcon(m_Icon, EvDrawItems.Bounds.Left + 3, EvDrawItems.Bounds.Top + 4) 'draw icon
            End If
        End If

        If disposeBrush = True Then
            brush.Dispose()
        End If
        brush = Nothing

        stringformat = New StringFormat()

        stringformat.HotkeyPrefix = HotkeyPrefix.Show
        stringformat.SetTabStops(60, New Single() {0})

        If Mi.Enabled Then  'is it disabled?
            brush = New SolidBrush(Color.Black)
        Else
            brush = New SolidBrush(Color.Gray)
        End If

        ' Text starts 25 px in, the same 25 that MeasureItems adds to the width.
        EvDrawItems.Graphics.DrawString(GetRealText(Mi), m_Font, brush, EvDrawItems.Bounds.Left + 25, EvDrawItems.Bounds.Top + 4, stringformat)

        brush.Dispose()
        brush = Nothing

        stringformat.Dispose()
        stringformat = Nothing

    Else    'Draw Seperator
        ' This covers the separator's full height: back colour first, then the line from x 30,
        ' then the sidebar segment so the sidebar stays continuous.
        EvDrawItems.Graphics.FillRectangle(New SolidBrush(MenuBackColor), 0, EvDrawItems.Bounds.Top, EvDrawItems.Bounds.Width, EvDrawItems.Bounds.Height)
        EvDrawItems.Graphics.FillRectangle(New SolidBrush(MenuSeperaterColor), 30, EvDrawItems.Bounds.Top, EvDrawItems.Bounds.Width, EvDrawItems.Bounds.Height)
        EvDrawItems.Graphics.FillRectangle(New SolidBrush(MenuSeperaterColor), 0, EvDrawItems.Bounds.Top, 20, EvDrawItems.Bounds.Height)
    End If
End Sub

''' <summary>
''' Returns the caption that is both measured and drawn. When a shortcut is set and shown, a tab and
''' its key name are appended, as in "Open", tab, "Ctrl+O".
''' </summary>
Public Function GetRealText(ByVal Mi As MenuItem) As String
    Dim realText As String = Mi.Text

    If (Mi.ShowShortcut) And (Not (Mi.Shortcut = Shortcut.None)) Then

        Dim shortcutKeys As Keys = Mi.Shortcut

        realText = String.Concat(realText, vbTab, TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(shortcutKeys))
    End If

    Return realText
End Function
'--------------------------------------------------------------------------------------------------
'Measure Items for Menu Bar in IE Window
'--------------------------------------------------------------------------------------------------
Public Sub measureMenuBarItem(ByVal EvMeasureItem As MeasureItemEventArgs, ByVal Mi As MenuItem)
    Dim stringformat As StringFormat = New StringFormat
    stringformat.HotkeyPrefix = HotkeyPrefix.Show
    stringformat.SetTabStops(60, New Single() {0})
    ' Menu bar items are 25 px high, 2 px taller than dropdown items.
    EvMeasureItem.ItemHeight = 25
    EvMeasureItem.ItemWidth = CType(EvMeasureItem.Graphics.MeasureString(GetRealText(Mi), m_Font, 10000, stringformat).Width, Integer) - 2
    stringformat.Dispose()
    stringformat = Nothing
End Sub
'--------------------------------------------------------------------------------------------------
'Draw Items for Menu Bar in IE Window
'--------------------------------------------------------------------------------------------------
Public Sub drawMenuBarItem(ByVal e As DrawItemEventArgs, ByVal Mi As MenuItem)

    ' HotLight is tested before Selected, so an item in both states is drawn as hot-tracked.
    If (e.State And DrawItemState.HotLight) = DrawItemState.HotLight Then
        e.Graphics.FillRectangle(New SolidBrush(SelectedGradientLeft), e.Bounds.X + 1, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, e.Bounds.X + 1, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1)
        e.Graphics.DrawString(Mi.Text, m_Font, System.Drawing.Brushes.Black, e.Bounds.Left + 6, e.Bounds.Top + 3)

    ElseIf (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
        e.Graphics.FillRectangle(New SolidBrush(SideBarColor), e.Bounds.X + 1, e.Bounds.Y + 1, e.Bounds.Width - 1, e.Bounds.Height - 1)
        ' Only the left, right and top edges are drawn, and the bottom edge stays open.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, e.Bounds.Left + 1, e.Bounds.Top, e.Bounds.Left + 1, e.Bounds.Bottom - 1)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, e.Bounds.Left + 1 + (e.Bounds.Width - 1), e.Bounds.Top + 1, e.Bounds.Left + 1 + (e.Bounds.Width - 1), e.Bounds.Bottom - 1)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, e.Bounds.Left + 1, e.Bounds.Top, e.Bounds.Left + 1 + (e.Bounds.Width - 1), e.Bounds.Top)
        e.Graphics.DrawString(Mi.Text, m_Font, System.Drawing.Brushes.Black, e.Bounds.Left + 6, e.Bounds.Top + 3)

    Else
        e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Control, e.Bounds.X, e.Bounds.Y, e.Bounds.Width + 1, e.Bounds.Height)
        e.Graphics.DrawString(Mi.Text, m_Font, System.Drawing.Brushes.Black, e.Bounds.Left + 6, e.Bounds.Top + 3)

    End If
End Sub

End Module
