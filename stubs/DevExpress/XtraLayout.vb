' Stand-in for the DevExpress layout control (DevExpress.XtraLayout), built on the Windows Forms controls.
' The designer already places each child control, so there is no layout engine: the control only
' holds its items and draws the caption of each item that shows one, left of its control.
Namespace DevExpress.XtraLayout

  Public Enum SizeConstraintsType
    [Default]
    Custom
  End Enum

  Public Class LayoutControl
    Inherits Control
    Implements ISupportInitialize
    Public Property Root As LayoutControlGroup
    Public ReadOnly Property OptionsCustomizationForm As New OptionsCustomizationForm

    ''' <summary>
    ''' Both are empty here, whereas the DevExpress LayoutControl suspends its layout at BeginInit
    ''' and recalculates it at EndInit.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      If Root Is Nothing Then Return
      For Each item In Root.Items.OfType(Of LayoutControlItem)()
        If item.TextVisible AndAlso item.Text <> "" AndAlso item.Control IsNot Nothing Then
          Dim c = item.Control.Bounds
          TextRenderer.DrawText(e.Graphics, item.Text, Font, New Rectangle(0, c.Top, c.Left - 5, c.Height), ForeColor,
                                TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        End If
      Next
    End Sub
  End Class

  Public Class OptionsCustomizationForm
    Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle
  End Class

  Public MustInherit Class BaseLayoutItem
    Implements ISupportInitialize
    Public Property Name As String
    Public Property Text As String = ""
    Public Property TextVisible As Boolean = True
    Public Property TextSize As Size
    Public Property Location As Point
    Public Property Size As Size

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class

  Public Class LayoutControlGroup
    Inherits BaseLayoutItem
    Public Property EnableIndentsWithoutBorders As Utils.DefaultBoolean
    Public Property GroupBordersVisible As Boolean = True
    Public ReadOnly Property Items As New List(Of BaseLayoutItem)
  End Class

  Public Class LayoutControlItem
    Inherits BaseLayoutItem
    Public Property Control As Control
    ''' <summary>
    ''' Only stored in this stub; DevExpress enforces MinSize when SizeConstraintsType is Custom.
    ''' </summary>
    Public Property MinSize As Size
    Public Property SizeConstraintsType As SizeConstraintsType
  End Class

  Public Class EmptySpaceItem
    Inherits BaseLayoutItem
    Public Property AllowHotTrack As Boolean
  End Class

End Namespace
