' Stand-in for the DevExpress editors (DevExpress.XtraEditors), built on the Windows Forms controls.
Namespace DevExpress.XtraEditors

  Public Class XtraForm
    Inherits Form
  End Class

  Public Class SimpleButton
    Inherits Button
    Public Property StyleController As Component
  End Class

  Public Class LabelControl
    Inherits Label
    Public Property StyleController As Component
    Public ReadOnly Property Appearance As Utils.AppearanceObject

    Public Sub New()
      Appearance = New Utils.AppearanceObject(Me)
    End Sub
  End Class

  ''' <summary>A text box whose text is its edit value.</summary>
  Public Class ButtonEdit
    Inherits TextBox
    Public Property StyleController As Component
    Public ReadOnly Property Properties As ButtonEditProperties
    Public Event EditValueChanged As EventHandler

    Public Sub New()
      Properties = New ButtonEditProperties(Me)
    End Sub

    Public Property EditValue As Object
      Get
        Return Text
      End Get
      Set(value As Object)
        Text = If(value Is Nothing, "", value.ToString())
      End Set
    End Property

    Protected Overrides Sub OnTextChanged(e As EventArgs)
      MyBase.OnTextChanged(e)
      RaiseEvent EditValueChanged(Me, e)
    End Sub
  End Class

  Public Class ButtonEditProperties
    Implements ISupportInitialize
    Public ReadOnly Property Appearance As Utils.AppearanceObject
    ''' <summary>
    ''' Buttons only collects editor buttons here and nothing draws them, whereas a DevExpress
    ''' ButtonEdit shows each button of this collection inside the editor.
    ''' </summary>
    Public ReadOnly Property Buttons As New List(Of Controls.EditorButton)

    Public Sub New(owner As Control)
      Appearance = New Utils.AppearanceObject(owner)
    End Sub

    ''' <summary>
    ''' BeginInit and EndInit are empty in this stub, while DevExpress uses them to hold back
    ''' property changes until EndInit applies them together.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls
  Public Class EditorButton
  End Class
End Namespace

Namespace DevExpress.Utils

  Public Enum DefaultBoolean
    [Default]
    [True]
    [False]
  End Enum

  ''' <summary>A control's font: Font, enlarged by FontSizeDelta points, once Options.UseFont is set.</summary>
  Public Class AppearanceObject
    Private ReadOnly _owner As Control
    Private _font As Font
    Private _fontSizeDelta As Integer
    Public ReadOnly Property Options As AppearanceOptions

    Public Sub New(owner As Control)
      _owner = owner
      Options = New AppearanceOptions(Me)
    End Sub

    Public Property Font As Font
      Get
        Return If(_font, Control.DefaultFont)
      End Get
      Set(value As Font)
        _font = value
        Apply()
      End Set
    End Property

    Public Property FontSizeDelta As Integer
      Get
        Return _fontSizeDelta
      End Get
      Set(value As Integer)
        _fontSizeDelta = value
        Apply()
      End Set
    End Property

    Friend Sub Apply()
      If Options.UseFont Then _owner.Font = New Font(Font.FontFamily, Font.Size + _fontSizeDelta, Font.Style)
    End Sub
  End Class

  Public Class AppearanceOptions
    Private ReadOnly _appearance As AppearanceObject
    Private _useFont As Boolean

    Friend Sub New(appearance As AppearanceObject)
      _appearance = appearance
    End Sub

    Public Property UseFont As Boolean
      Get
        Return _useFont
      End Get
      Set(value As Boolean)
        _useFont = value
        _appearance.Apply()
      End Set
    End Property
  End Class

End Namespace
