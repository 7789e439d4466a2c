' Stands in for DevExpress WinForms: DevExpress.Utils (appearance, tooltips, shared enums),
' DevExpress.LookAndFeel, DevExpress.Skins, DevExpress.UserSkins and DevExpress.Data.Mask.
Imports System.ComponentModel

Namespace Utils
    Public Enum DefaultBoolean
        [True] = 0
        [False] = 1
        [Default] = 2
    End Enum
    Public Enum Locations
        [Default]
        Left
        Top
        Right
        Bottom
    End Enum
    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum
    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum
    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum
    Public Enum Trimming
        [Default]
        None
        Character
        Word
        EllipsisCharacter
        EllipsisWord
        EllipsisPath
    End Enum
    Public Enum HKeyPrefix
        [Default]
        None
        Show
        Hide
    End Enum
    Public Enum GroupElementLocation
        [Default]
        BeforeText
        AfterText
    End Enum
    Public Enum ToolTipAnchor
        [Default]
        [Object]
        Cursor
    End Enum
    Public Enum ToolTipIconType
        None
        Application
        Asterisk
        [Error]
        Exclamation
        Hand
        Information
        Question
        Warning
        WindLogo
    End Enum
    Public Enum ToolTipIconSize
        Small
        Large
    End Enum
    Public Enum ToolTipType
        [Default]
        Standard
        SuperTip
        Flyout
    End Enum

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseBorderColor As Boolean
        Public Property UseTextOptions As Boolean
        Public Property UseImage As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property VAlignment As VertAlignment
        Public Property WordWrap As WordWrap
        Public Property Trimming As Trimming
        Public Property HotkeyPrefix As HKeyPrefix
    End Class

    ''' <summary>Colours and font of an element. Owners listen to Changed and apply what is set.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class AppearanceObject
        Private FFont As Font, FFore As Color = Color.Empty, FBack As Color = Color.Empty
        Public Event Changed As EventHandler
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
        Public Property Font As Font
            Get
                Return If(FFont, Control.DefaultFont)
            End Get
            Set(value As Font)
                FFont = value : Options.UseFont = value IsNot Nothing : OnChanged()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return FFore
            End Get
            Set(value As Color)
                FFore = value : Options.UseForeColor = Not value.IsEmpty : OnChanged()
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return FBack
            End Get
            Set(value As Color)
                FBack = value : Options.UseBackColor = Not value.IsEmpty : OnChanged()
            End Set
        End Property
        Public Property BackColor2 As Color
        Public Property BorderColor As Color
        Public Property Image As Image
        Public Property ImageAlign As ContentAlignment
        Public Property GradientMode As Drawing2D.LinearGradientMode
        Public Property FontStyleDelta As FontStyle
        Public Property FontSizeDelta As Integer
        Friend ReadOnly Property HasFont As Boolean
            Get
                Return FFont IsNot Nothing
            End Get
        End Property
        Public Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        ''' <summary>Copies what this appearance sets onto a control.</summary>
        Public Sub ApplyTo(target As Control)
            If target Is Nothing Then Return
            If FFont IsNot Nothing Then target.Font = FFont
            If Not FFore.IsEmpty Then target.ForeColor = FFore
            If Not FBack.IsEmpty AndAlso FBack.A = 255 Then target.BackColor = FBack
        End Sub
        ''' <summary>
        ''' In this stub only the font and the fore and back colours are copied, and Options keeps
        ''' this object's flags, unlike DevExpress, whose Assign copies the other appearance
        ''' settings too.
        ''' </summary>
        Public Sub Assign(source As AppearanceObject)
            If source Is Nothing Then Return
            FFont = source.FFont : FFore = source.FFore : FBack = source.FBack : OnChanged()
        End Sub
        Public Sub Reset()
            FFont = Nothing : FFore = Color.Empty : FBack = Color.Empty : OnChanged()
        End Sub
    End Class

    Public Class SerializableAppearanceObject
        Inherits AppearanceObject
    End Class

    Public Class KeyShortcut
        Public ReadOnly Property Key As Keys
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
        Public Shared ReadOnly Property Empty As New KeyShortcut(Keys.None)
    End Class

    Public Class ToolTipItem
        Public Property Text As String
    End Class
    Public Class ToolTipTitleItem
        Inherits ToolTipItem
    End Class

    <Serializable>
    Public Class SuperToolTip
        Public ReadOnly Property Items As New List(Of ToolTipItem)
        Public Overrides Function ToString() As String
            Return String.Join(Environment.NewLine, Items.Select(Function(i) i.Text))
        End Function
    End Class

    ''' <summary>Shows tooltips through a Windows Forms ToolTip.</summary>
    Public Class ToolTipController
        Inherits Component
        Private ReadOnly FTip As New ToolTip()
        Private ReadOnly FHtml As New Dictionary(Of Object, DefaultBoolean)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        ''' <summary>
        ''' IconSize, IconType, Rounded, AllowHtmlText and ToolTipType are only stored in this stub
        ''' and change nothing in the tooltip that is shown, unlike DevExpress, where they shape the
        ''' hint it draws.
        ''' </summary>
        Public Property IconSize As ToolTipIconSize
        Public Property IconType As ToolTipIconType
        Public Property Rounded As Boolean
        Public Property AllowHtmlText As Boolean
        Public Property ToolTipType As ToolTipType
        Public Property InitialDelay As Integer
            Get
                Return FTip.InitialDelay
            End Get
            Set(value As Integer)
                FTip.InitialDelay = value
            End Set
        End Property
        Public Property AutoPopDelay As Integer
            Get
                Return FTip.AutoPopDelay
            End Get
            Set(value As Integer)
                FTip.AutoPopDelay = value
            End Set
        End Property
        Public Sub SetToolTip(control As Control, text As String)
            FTip.SetToolTip(control, text)
        End Sub
        Public Function GetToolTip(control As Control) As String
            Return FTip.GetToolTip(control)
        End Function
        ''' <summary>
        ''' Empty body: the icon type is dropped in this stub, unlike DevExpress, which shows the
        ''' chosen icon in the target's tooltip.
        ''' </summary>
        Public Sub SetToolTipIconType(target As Object, value As ToolTipIconType)
        End Sub
        ''' <summary>
        ''' Empty body: the title is dropped in this stub, unlike DevExpress, which shows it above
        ''' the tooltip's text.
        ''' </summary>
        Public Sub SetTitle(target As Object, value As String)
        End Sub
        ''' <summary>
        ''' In this stub a super tip becomes its items' texts on separate lines in a plain Windows
        ''' Forms tooltip, unlike DevExpress, which draws a formatted super tip.
        ''' </summary>
        Public Sub SetSuperTip(target As Object, value As SuperToolTip)
            Dim c = TryCast(target, Control)
            If c IsNot Nothing AndAlso value IsNot Nothing Then FTip.SetToolTip(c, value.ToString())
        End Sub
        Public Sub SetAllowHtmlText(target As Object, value As DefaultBoolean)
            FHtml(target) = value
        End Sub
        Public Function GetAllowHtmlText(target As Object) As DefaultBoolean
            Dim value As DefaultBoolean
            Return If(FHtml.TryGetValue(target, value), value, DefaultBoolean.Default)
        End Function
        Public Sub ShowHint(text As String, control As Control)
            FTip.Show(text, control, 0, control.Height)
        End Sub
        ''' <summary>
        ''' Empty body: nothing is hidden in this stub, unlike DevExpress, where HideHint hides the
        ''' hint on screen.
        ''' </summary>
        Public Sub HideHint()
        End Sub
        Private Shared FDefault As ToolTipController
        Public Shared ReadOnly Property DefaultController As ToolTipController
            Get
                If FDefault Is Nothing Then FDefault = New ToolTipController()
                Return FDefault
            End Get
        End Property
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then FTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>Gives the application-wide tooltip controller.</summary>
    Public Class DefaultToolTipController
        Inherits Component
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        Public ReadOnly Property DefaultController As ToolTipController
            Get
                Return ToolTipController.DefaultController
            End Get
        End Property
        Public Sub SetAllowHtmlText(target As Object, value As DefaultBoolean)
            DefaultController.SetAllowHtmlText(target, value)
        End Sub
        Public Function GetAllowHtmlText(target As Object) As DefaultBoolean
            Return DefaultController.GetAllowHtmlText(target)
        End Function
        Public Sub SetToolTip(control As Control, text As String)
            DefaultController.SetToolTip(control, text)
        End Sub
    End Class

    Public Class FormatInfo
        Public Property FormatType As FormatType
        Public Property FormatString As String = ""
        Public Function GetDisplayText(value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If FormatString <> "" AndAlso TypeOf value Is IFormattable Then Return DirectCast(value, IFormattable).ToString(FormatString, Nothing)
            Return Convert.ToString(value)
        End Function
    End Class
    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum
End Namespace

Namespace LookAndFeel
    Public Enum LookAndFeelStyle
        Flat
        UltraFlat
        Style3D
        Office2003
        Skin
    End Enum

    ''' <summary>Look-and-feel settings: keeps the skin name and style, and tells listeners when they change.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class UserLookAndFeel
        Private FSkinName As String = "DevExpress Style"
        Private FStyle As LookAndFeelStyle = LookAndFeelStyle.Skin
        Private FUseDefault As Boolean = True
        Private FParent As UserLookAndFeel
        Public Event StyleChanged As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(parent As UserLookAndFeel)
            ParentLookAndFeel = parent
        End Sub
        ''' <summary>The look and feel this one follows while UseDefaultLookAndFeel is set.</summary>
        Public Property ParentLookAndFeel As UserLookAndFeel
            Get
                Return FParent
            End Get
            Set(value As UserLookAndFeel)
                If FParent IsNot Nothing Then RemoveHandler FParent.StyleChanged, AddressOf OnParentStyleChanged
                FParent = value
                If FParent IsNot Nothing Then AddHandler FParent.StyleChanged, AddressOf OnParentStyleChanged
                If FUseDefault Then OnStyleChanged()
            End Set
        End Property
        Private Sub OnParentStyleChanged(sender As Object, e As EventArgs)
            If FUseDefault Then RaiseEvent StyleChanged(Me, e)
        End Sub
        Private Shared ReadOnly FDefault As New UserLookAndFeel()
        Public Shared ReadOnly Property [Default] As UserLookAndFeel
            Get
                Return FDefault
            End Get
        End Property
        Private ReadOnly Property Source As UserLookAndFeel
            Get
                Return If(FUseDefault AndAlso FParent IsNot Nothing, FParent, Me)
            End Get
        End Property
        Public Property SkinName As String
            Get
                Return If(Source Is Me, FSkinName, Source.SkinName)
            End Get
            Set(value As String)
                FSkinName = value : FUseDefault = False : OnStyleChanged()
            End Set
        End Property
        Public Property Style As LookAndFeelStyle
            Get
                Return If(Source Is Me, FStyle, Source.Style)
            End Get
            Set(value As LookAndFeelStyle)
                FStyle = value : OnStyleChanged()
            End Set
        End Property
        Public ReadOnly Property ActiveSkinName As String
            Get
                Return SkinName
            End Get
        End Property
        Public ReadOnly Property ActiveStyle As LookAndFeelStyle
            Get
                Return Style
            End Get
        End Property
        Public Property UseDefaultLookAndFeel As Boolean
            Get
                Return FUseDefault
            End Get
            Set(value As Boolean)
                FUseDefault = value : OnStyleChanged()
            End Set
        End Property
        Public Property UseWindowsXPTheme As Boolean
        Public Sub SetSkinStyle(skinName As String)
            FSkinName = skinName : FStyle = LookAndFeelStyle.Skin : FUseDefault = False
            Skins.SkinManager.Default.RegisterSkin(skinName)
            OnStyleChanged()
        End Sub
        Public Sub SetDefaultStyle()
            FUseDefault = True : OnStyleChanged()
        End Sub
        Public Sub OnStyleChanged()
            RaiseEvent StyleChanged(Me, EventArgs.Empty)
        End Sub
        Public Overrides Function ToString() As String
            Return SkinName
        End Function
    End Class

    ''' <summary>The component that holds the application's default look and feel.</summary>
    Public Class DefaultLookAndFeel
        Inherits Component
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return UserLookAndFeel.Default
            End Get
        End Property
    End Class

    Public NotInheritable Class LookAndFeelHelper
        Private Sub New()
        End Sub
        ''' <summary>Tells every listener of the default look and feel that it changed.</summary>
        Public Shared Sub ForceDefaultLookAndFeelChanged()
            UserLookAndFeel.Default.OnStyleChanged()
        End Sub
    End Class
End Namespace

Namespace Skins
    ''' <summary>Keeps the names of the registered skins and whether forms are skinned.</summary>
    Public Class SkinManager
        Private ReadOnly FNames As New List(Of String) From {"DevExpress Style"}
        Public Shared ReadOnly Property [Default] As New SkinManager()
        Public Shared Property AllowFormSkins As Boolean
        ''' <summary>
        ''' In this stub this only sets the flag, unlike DevExpress, where enabling form skins makes
        ''' its forms draw skinned title bars.
        ''' </summary>
        Public Shared Sub EnableFormSkins()
            AllowFormSkins = True
        End Sub
        Public Shared Sub DisableFormSkins()
            AllowFormSkins = False
        End Sub
        Public ReadOnly Property SkinNames As IList(Of String)
            Get
                Return FNames.AsReadOnly()
            End Get
        End Property
        Public Sub RegisterSkin(name As String)
            If Not String.IsNullOrEmpty(name) AndAlso Not FNames.Contains(name) Then FNames.Add(name)
        End Sub
    End Class
End Namespace

Namespace UserSkins
    ''' <summary>Marks the extra skins as registered; SkinManager keeps every skin name that is then set.</summary>
    Public NotInheritable Class BonusSkins
        Private Sub New()
        End Sub
        Public Shared Property Registered As Boolean
        ''' <summary>
        ''' In this stub this only sets Registered, unlike DevExpress, which adds the bonus skins to
        ''' the skin manager.
        ''' </summary>
        Public Shared Sub Register()
            Registered = True
        End Sub
    End Class
End Namespace

Namespace Data.Mask
    ''' <summary>Marks a numeric mask in MaskSettings.</summary>
    Public Class NumericMaskManager
    End Class
End Namespace
