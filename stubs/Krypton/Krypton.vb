' Stand-in for the Krypton Toolkit (ComponentFactory.Krypton.Toolkit), which can't be had here.
' Each Krypton control is the matching Windows Forms control with the few members GnG1 and
' WebUpdate use; Values and StateCommon show through the control's own Text, Image and ForeColor.

Public Enum PaletteMode
    ProfessionalOffice2003
    Office2007Black
End Enum

Public Enum PaletteRelativeAlign
    Near
    Center
    Far
End Enum

Public Enum LabelStyle
    NormalControl
    TitlePanel
End Enum

''' <summary>
''' Values.Text and Values.Image of a button or label, kept in the control's Text and Image.
''' </summary>
Public Class ContentValues
    Private ReadOnly _owner As Object

    Friend Sub New(ByVal owner As Object)
        _owner = owner
    End Sub

    Public Property Text() As String
        Get
            Return _owner.Text
        End Get
        Set(ByVal Value As String)
            _owner.Text = Value
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return _owner.Image
        End Get
        Set(ByVal Value As Image)
            _owner.Image = Value
        End Set
    End Property
End Class

''' <summary>
''' The alignments of an image or a text, and a text colour kept in the control's ForeColor.
''' </summary>
Public Class PaletteContentPart
    Private ReadOnly _owner As Control

    Friend Sub New(ByVal owner As Control)
        _owner = owner
    End Sub

    Public Property ImageH As PaletteRelativeAlign
    Public Property ImageV As PaletteRelativeAlign
    Public Property TextH As PaletteRelativeAlign
    Public Property TextV As PaletteRelativeAlign

    Public Property Color1() As Color
        Get
            Return _owner.ForeColor
        End Get
        Set(ByVal Value As Color)
            _owner.ForeColor = Value
        End Set
    End Property
End Class

Public Class PaletteContent
    Public ReadOnly Property Image As PaletteContentPart
    Public ReadOnly Property ShortText As PaletteContentPart

    Friend Sub New(ByVal owner As Control)
        Image = New PaletteContentPart(owner)
        ShortText = New PaletteContentPart(owner)
    End Sub
End Class

''' <summary>
''' StateCommon: Content for a button, ShortText for a label.
''' </summary>
Public Class PaletteState
    Public ReadOnly Property Content As PaletteContent
    Public ReadOnly Property ShortText As PaletteContentPart

    Friend Sub New(ByVal owner As Control)
        Content = New PaletteContent(owner)
        ShortText = Content.ShortText
    End Sub
End Class

Public Class KryptonForm
    Inherits Form
End Class

Public Class KryptonPanel
    Inherits Panel
    Implements System.ComponentModel.ISupportInitialize

    Public Property PaletteMode As PaletteMode

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
End Class

Public Class KryptonGroup
    Inherits Panel

    Public Sub New()
        BorderStyle = BorderStyle.FixedSingle
    End Sub
End Class

Public Class KryptonButton
    Inherits Button

    Public Property PaletteMode As PaletteMode
    Public ReadOnly Property Values As ContentValues
    Public ReadOnly Property StateCommon As PaletteState

    Public Sub New()
        Values = New ContentValues(Me)
        StateCommon = New PaletteState(Me)
        TextImageRelation = TextImageRelation.ImageAboveText
    End Sub
End Class

Public Class KryptonLabel
    Inherits Label

    Public Property PaletteMode As PaletteMode
    Public Property LabelStyle As LabelStyle
    Public ReadOnly Property Values As ContentValues
    Public ReadOnly Property StateCommon As PaletteState

    Public Sub New()
        Values = New ContentValues(Me)
        StateCommon = New PaletteState(Me)
        AutoSize = True
    End Sub
End Class

Public Class KryptonTextBox
    Inherits TextBox

    ''' <summary>The inner text box, which here is the control itself.</summary>
    Public ReadOnly Property TextBox As TextBox
        Get
            Return Me
        End Get
    End Property
End Class

Public Class KryptonComboBox
    Inherits ComboBox

    ''' <summary>The inner combo box, which here is the control itself.</summary>
    Public ReadOnly Property ComboBox As ComboBox
        Get
            Return Me
        End Get
    End Property
End Class

Public Class KryptonCheckBox
    Inherits CheckBox
End Class

Public Class KryptonRadioButton
    Inherits RadioButton
End Class

Public Class KryptonNumericUpDown
    Inherits NumericUpDown
End Class
