' Stand-in for the DevExpress control suite (not served here): the appearance, option and enum
' types the programs name, on System.Windows.Forms.
Namespace DevExpress.Utils
  Public Enum DefaultBoolean
    [True]
    [False]
    [Default]
  End Enum
  Public Enum WordWrap
    [Default]
    Wrap
    NoWrap
  End Enum
  Public Enum HorzAlignment
    [Default]
    Near
    Center
    Far
  End Enum
  Public Class AppearanceOptions
    Public UseBackColor As Boolean
    Public UseForeColor As Boolean
    Public UseTextOptions As Boolean
    Public UseImage As Boolean
  End Class
  Public Class TextOptions
    Public WordWrap As WordWrap
    Public HAlignment As HorzAlignment
  End Class
  Public Class AppearanceObject
    ''' <summary>
    ''' Setting a color here leaves Options.UseBackColor unset, unlike DevExpress, which sets it on
    ''' assignment.
    ''' </summary>
    Public BackColor As Color = Color.Empty
    Public ForeColor As Color = Color.Empty
    Public GradientMode As Drawing2D.LinearGradientMode
    Public ReadOnly Options As New AppearanceOptions
    Public ReadOnly TextOptions As New TextOptions
  End Class
End Namespace

Namespace DevExpress.LookAndFeel
  Public Enum LookAndFeelStyle
    Flat
    UltraFlat
    Style3D
    Office2003
    Skin
  End Enum
  Public Class UserLookAndFeel
    Public Style As LookAndFeelStyle
    Public UseDefaultLookAndFeel As Boolean = True
  End Class
End Namespace
