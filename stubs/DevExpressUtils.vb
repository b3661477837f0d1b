' Stand-in for DevExpress.Utils (ToolTipController), built on Windows Forms.
' It has only the members that this program calls. The controller is a plain ToolTip. Its
' other settings are only kept, except that the style's colours are used.
Imports System.ComponentModel

Namespace Global.DevExpress.Utils

    Public Class ToolTipController
        Inherits ToolTip

        Private m_style As ViewStyle
        Private m_hintOwner As Control

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Public Property ImageIndex As Integer
        Public Property ImageList As ImageList
        Public Property RoundRadius As Integer
        Public Property ShowBeak As Boolean
        Public Property ToolTipLocation As Global.DevExpress.Utils.ToolTipLocation
        Public Property UseWindowStyle As Boolean

        Public Property Style As ViewStyle
            Get
                Return m_style
            End Get
            Set(ByVal value As ViewStyle)
                m_style = value
                If value IsNot Nothing Then
                    BackColor = value.BackColor
                    ForeColor = value.ForeColor
                End If
            End Set
        End Property

        ' Shows text at a screen point over the active form, or over the first open form when no form is active.
        Public Sub ShowHint(ByVal text As String, ByVal screenPoint As Point)
            Dim owner As Control = Form.ActiveForm
            If owner Is Nothing AndAlso Application.OpenForms.Count > 0 Then owner = Application.OpenForms(0)
            If owner Is Nothing Then Return
            HideHint()
            m_hintOwner = owner
            SetToolTip(owner, text)
            Show(text, owner, owner.PointToClient(screenPoint))
        End Sub

        ' Hides the text that ShowHint showed, and removes it from that form.
        Public Sub HideHint()
            If m_hintOwner Is Nothing Then Return
            Hide(m_hintOwner)
            SetToolTip(m_hintOwner, Nothing)
            m_hintOwner = Nothing
        End Sub
    End Class

    ' Of the values the constructor takes, only the font and the colours are kept.
    Public Class ViewStyle
        Private ReadOnly m_font As Font
        Private ReadOnly m_backColor As Color
        Private ReadOnly m_foreColor As Color

        Public Sub New(ByVal name As String, ByVal parentName As String, ByVal font As Font, ByVal text As String,
                       ByVal options As StyleOptions, ByVal flag1 As Boolean, ByVal flag2 As Boolean, ByVal flag3 As Boolean,
                       ByVal horzAlignment As HorzAlignment, ByVal vertAlignment As VertAlignment, ByVal image As Image,
                       ByVal backColor As Color, ByVal foreColor As Color)
            m_font = font
            m_backColor = backColor
            m_foreColor = foreColor
        End Sub

        Public ReadOnly Property Font As Font
            Get
                Return m_font
            End Get
        End Property

        Public ReadOnly Property BackColor As Color
            Get
                Return m_backColor
            End Get
        End Property

        Public ReadOnly Property ForeColor As Color
            Get
                Return m_foreColor
            End Get
        End Property
    End Class

    ' A set of bit flags. The designer stores it as a number, so no flag needs its own name here.
    <Flags()>
    Public Enum StyleOptions
        None = 0
    End Enum

    Public Enum HorzAlignment
        Near
    End Enum

    Public Enum VertAlignment
        Top
    End Enum

    ' The designer also stores a location as a number (5), which is kept as it is.
    Public Enum ToolTipLocation
        TopRight
    End Enum

End Namespace
