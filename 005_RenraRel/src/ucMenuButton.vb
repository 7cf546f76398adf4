' A button that, on a left mouse press, opens its assigned ContextMenuStrip just below itself and
' paints a small down arrow near its right edge.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing

Public Class ucMenuButton
    Inherits System.Windows.Forms.Button

    Private m_Menu As ContextMenuStrip
    Public Property Menu() As ContextMenuStrip
        Get
            Return m_Menu
        End Get
        Set(ByVal Value As ContextMenuStrip)
            m_Menu = Value
        End Set
    End Property

    Protected Overrides Sub OnMouseDown(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(mevent)
        ' Offset (0, Height) puts the menu's top-left at the button's bottom-left corner; with no
        ' menu set it behaves as a plain button.
        If Menu IsNot Nothing AndAlso mevent.Button = MouseButtons.Left Then Menu.Show(Me, 0, Height)
    End Sub

    Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pevent)

        ' Draw the arrow 
        Dim iLeft As Integer = Me.ClientRectangle.Width - 14
        Dim iTop As Integer = CInt(Me.ClientRectangle.Height / 2 - 1)
        Dim brush As Brush = If(Me.Enabled, SystemBrushes.ControlText, SystemBrushes.ButtonShadow)
        ' This draws a downward triangle 7 px wide and 4 px tall; for a 100×23 client area, iTop
        ' is CInt(10.5)=10, giving points (86,10), (93,10) and (89,14).
        Dim arrow() As Point = {New Point(iLeft, iTop), New Point(iLeft + 7, iTop), New Point(iLeft + 3, iTop + 4)}
        pevent.Graphics.FillPolygon(brush, arrow)

    End Sub


End Class
