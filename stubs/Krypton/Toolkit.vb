' Stand-in for the ComponentFactory Krypton Toolkit, the UI library that 001 EpgNavi's forms are
' built with. No package registry serves it, so this small library takes its place: each control
' derives from the matching Windows Forms control and holds only the members that 001 calls.
' Values.Text shows on the control; palette and style members are plain values that draw nothing.
Imports System.ComponentModel

''' <summary>
''' This enum has only these two members, while Krypton's PaletteMode also has Global and further
''' Office and Sparkle themes.
''' </summary>
Public Enum PaletteMode
    ProfessionalSystem
    Office2007Silver
End Enum

Public Enum PaletteImageStyle
    Inherit
End Enum

Public Enum PaletteColorStyle
    Inherit
End Enum

Public Enum PaletteBackStyle
    GridBackgroundSheet
End Enum

Public Enum PaletteRelativeAlign
    Near
    Center
    Far
End Enum

''' <summary>
''' Only None and the four single edges exist here. Krypton's enum also names combinations such as
''' TopBottom and All, which code using this stub must build with Or.
''' </summary>
<Flags()> Public Enum PaletteDrawBorders
    None = 0
    Top = 1
    Bottom = 2
    Left = 4
    Right = 8
End Enum

Public Enum DataGridViewStyle
    Sheet
End Enum

Public Enum GridStyle
    Sheet
End Enum

''' <summary>Text and images of a control; Text is the control's own Text.</summary>
Public Class ContentValues
    Private ReadOnly _owner As Control
    Public Property ExtraText As String
    Public Property Image As Image
    Public ReadOnly Property ImageStates As New ImageStates

    Public Sub New(owner As Control)
        _owner = owner
    End Sub

    Public Property Text As String
        Get
            Return _owner.Text
        End Get
        Set(value As String)
            _owner.Text = value
        End Set
    End Property
End Class

Public Class ImageStates
    Public Property ImageCheckedNormal As Image
    Public Property ImageCheckedPressed As Image
    Public Property ImageCheckedTracking As Image
End Class

Public Class PaletteBack
    Public Property Color1 As Color
    Public Property Image As Image
    Public Property ImageStyle As PaletteImageStyle
End Class

Public Class PaletteContentImage
    Public Property ImageH As PaletteRelativeAlign
    Public Property ImageV As PaletteRelativeAlign
End Class

Public Class PaletteContentText
    Public Property Font As Font
End Class

Public Class PaletteContent
    Public Property Color1 As Color
    Public ReadOnly Property Image As New PaletteContentImage
    Public ReadOnly Property LongText As New PaletteContentText
End Class

Public Class PaletteBorder
    Public Property DrawBorders As PaletteDrawBorders
End Class

''' <summary>The look of a control in one state (normal, pressed, ...); kept, not drawn.</summary>
Public Class PaletteState
    Public ReadOnly Property Back As New PaletteBack
    Public ReadOnly Property Content As New PaletteContent
    Public ReadOnly Property Border As New PaletteBorder
    Public Property Padding As Padding
    Public Property Color1 As Color
    Public Property Color2 As Color
    Public Property ColorStyle As PaletteColorStyle
    Public Property BackStyle As PaletteBackStyle

    Private _comboBox As PaletteState
    Private _item As PaletteState

    Public ReadOnly Property ComboBox As PaletteState
        Get
            If _comboBox Is Nothing Then _comboBox = New PaletteState
            Return _comboBox
        End Get
    End Property

    Public ReadOnly Property Item As PaletteState
        Get
            If _item Is Nothing Then _item = New PaletteState
            Return _item
        End Get
    End Property
End Class

Public Class GridStyles
    Public Property Style As DataGridViewStyle
    Public Property StyleBackground As PaletteBackStyle
    Public Property StyleColumn As GridStyle
    Public Property StyleDataCells As GridStyle
    Public Property StyleRow As GridStyle
End Class

Public Class KryptonForm
    Inherits Form
    Public Property AllowButtonSpecToolTips As Boolean
    Public Property PaletteMode As PaletteMode
End Class

''' <summary>A panel that can take the focus (001 acts on keys only while its grid panel has it).</summary>
Public Class KryptonPanel
    Inherits Panel
    Implements ISupportInitialize
    Public Property PanelBackStyle As PaletteBackStyle
    Public ReadOnly Property StateNormal As New PaletteState

    Public Sub New()
        SetStyle(ControlStyles.Selectable, True)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class

Public Class KryptonSplitContainer
    Inherits SplitContainer
End Class

Public Class KryptonButton
    Inherits Button
    Public ReadOnly Property Values As ContentValues
    Public ReadOnly Property StateNormal As New PaletteState
    Public ReadOnly Property StatePressed As New PaletteState
    Public ReadOnly Property StateTracking As New PaletteState

    Public Sub New()
        Values = New ContentValues(Me)
    End Sub
End Class

''' <summary>A button that picks a colour: a click opens the colour dialog.</summary>
Public Class KryptonColorButton
    Inherits KryptonButton
    Public Property SelectedColor As Color

    ''' <summary>
    ''' Here any click opens ColorDialog directly and stores the choice before Click handlers run.
    ''' In Krypton, the button part only raises Click, and colours are picked from its drop-down
    ''' menu.
    ''' </summary>
    Protected Overrides Sub OnClick(e As EventArgs)
        Using dlg As New ColorDialog With {.Color = SelectedColor}
            If dlg.ShowDialog(Me) = DialogResult.OK Then SelectedColor = dlg.Color
        End Using
        MyBase.OnClick(e)
    End Sub
End Class

Public Class KryptonCheckButton
    Inherits CheckBox
    Public ReadOnly Property Values As ContentValues
    Public ReadOnly Property StateCommon As New PaletteState
    Public ReadOnly Property StateDisabled As New PaletteState
    Public ReadOnly Property StateNormal As New PaletteState
    Public ReadOnly Property StatePressed As New PaletteState
    Public ReadOnly Property StateTracking As New PaletteState
    Public ReadOnly Property StateCheckedNormal As New PaletteState
    Public ReadOnly Property StateCheckedPressed As New PaletteState
    Public ReadOnly Property StateCheckedTracking As New PaletteState

    Public Sub New()
        Appearance = Appearance.Button
        Values = New ContentValues(Me)
    End Sub
End Class

Public Class KryptonCheckBox
    Inherits CheckBox
    Public ReadOnly Property Values As ContentValues

    Public Sub New()
        Values = New ContentValues(Me)
    End Sub
End Class

Public Class KryptonRadioButton
    Inherits RadioButton
    Public ReadOnly Property Values As ContentValues

    Public Sub New()
        Values = New ContentValues(Me)
    End Sub
End Class

Public Class KryptonLabel
    Inherits Label
    Public ReadOnly Property Values As ContentValues
    Public ReadOnly Property StateNormal As New PaletteState

    Public Sub New()
        Values = New ContentValues(Me)
    End Sub
End Class

Public Class KryptonTextBox
    Inherits TextBox
    Public ReadOnly Property StateNormal As New PaletteState
End Class

Public Class KryptonMaskedTextBox
    Inherits MaskedTextBox
End Class

Public Class KryptonNumericUpDown
    Inherits NumericUpDown
End Class

Public Class KryptonComboBox
    Inherits ComboBox
    Public ReadOnly Property StateCommon As New PaletteState
End Class

Public Class KryptonListBox
    Inherits ListBox
    Public ReadOnly Property StateCommon As New PaletteState
    Public ReadOnly Property StateNormal As New PaletteState
End Class

Public Class KryptonCheckedListBox
    Inherits CheckedListBox
End Class

Public Class KryptonDataGridView
    Inherits DataGridView
    Public ReadOnly Property GridStyles As New GridStyles
    Public ReadOnly Property StateCommon As New PaletteState
    Public Property PaletteMode As PaletteMode
End Class

Public Class KryptonDataGridViewCheckBoxColumn
    Inherits DataGridViewCheckBoxColumn
End Class
