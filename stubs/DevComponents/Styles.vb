' Stands in for DevComponents DotNetBar: the enums, the style manager, the Metro colour parameters
' and the super tooltip that frmMain's designer sets. Values are only held; looks are plain.

Namespace DevComponents.DotNetBar

    Public Enum eDotNetBarStyle
        OfficeXP
        Office2007
        Metro
        OfficeMobile2014
    End Enum

    Public Enum eButtonColor
        None
        Orange
        OrangeWithBackground
    End Enum

    Public Enum eCornerType
        Inherit
        Square
        Rounded
    End Enum

    Public Enum eStyleBorderType
        None
        Solid
    End Enum

    Public Enum eStyleTextAlignment
        Near
        Center
        Far
    End Enum

    Public Enum eColorSchemePart
        None
        ItemText
        BarDockedBorder
    End Enum

    Public Enum eSuperTabStyle
        Office2007
        Office2010BackstageBlue
    End Enum

    Public Enum eSliderLabelPosition
        Left
        Right
        Top
        Bottom
    End Enum

    Public Enum eImagePosition
        Left
        Top
        Right
        Bottom
    End Enum

    Public Enum eBorderType
        None
        SingleLine
        DoubleLine
    End Enum

    Public Enum eStyle
        Office2007Blue
        Metro
    End Enum

    Public Enum eShortcut
        None
        F2
    End Enum

    Public Enum eProgressItemType
        Standard
        Marquee
    End Enum

    Public Enum eOrientation
        Horizontal
        Vertical
    End Enum

    Public Enum eMenuVisibility
        VisibleAlways
        VisibleIfRecentlyUsed
    End Enum

    Public Enum eTooltipColor
        [Default]
        System
        Gray
        Blue
        Yellow
        Green
        Red
    End Enum

    ''' <summary>Holds the application style the designer picks.</summary>
    Public Class StyleManager
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>
        ''' Setting ManagerStyle or MetroColorParameters changes nothing on screen here, unlike
        ''' DotNetBar, where the StyleManager restyles the application's controls.
        ''' </summary>
        Public Property ManagerStyle As eStyle = eStyle.Metro
        Public Property MetroColorParameters As Metro.ColorTables.MetroColorGeneratorParameters
    End Class

    ''' <summary>What a super tooltip shows: header, body and footer.</summary>
    Public Class SuperTooltipInfo
        Public Property HeaderText As String
        Public Property FooterText As String
        Public Property BodyText As String
        Public Property BodyImage As Image
        Public Property FooterImage As Image
        Public Property Color As eTooltipColor
        Public Property CustomSize As Size

        Public Sub New(headerText As String, footerText As String, bodyText As String, bodyImage As Image,
                       footerImage As Image, color As eTooltipColor)
            Me.HeaderText = headerText
            Me.FooterText = footerText
            Me.BodyText = bodyText
            Me.BodyImage = bodyImage
            Me.FooterImage = footerImage
            Me.Color = color
        End Sub

        ''' <summary>The two flags are accepted for the designer's call and not used.</summary>
        Public Sub New(headerText As String, footerText As String, bodyText As String, bodyImage As Image,
                       footerImage As Image, color As eTooltipColor, flag1 As Boolean,
                       flag2 As Boolean, customSize As Size)
            ' In DotNetBar the two flags show or hide the header and footer; here the header and
            ' footer always appear whenever they have text.
            Me.New(headerText, footerText, bodyText, bodyImage, footerImage, color)
            Me.CustomSize = customSize
        End Sub

        ''' <summary>The lines shown: the header, the body, then the footer, each when it has text.</summary>
        Public Overrides Function ToString() As String
            Dim parts = {HeaderText, BodyText, FooterText}.Where(Function(t) Not String.IsNullOrEmpty(t))
            Return String.Join(vbCrLf, parts)
        End Function
    End Class

    ''' <summary>Shows each control's SuperTooltipInfo as its tooltip.</summary>
    Public Class SuperTooltip
        Inherits Component

        Private ReadOnly _tip As New ToolTip()

        Public Property PositionBelowControl As Boolean = True

        ''' <summary>
        ''' The info becomes one plain ToolTip string, and PositionBelowControl, the images, Color
        ''' and CustomSize are ignored, whereas DotNetBar shows its own popup with a separate
        ''' header, body and footer.
        ''' </summary>
        Public Sub SetSuperTooltip(control As Control, info As SuperTooltipInfo)
            If control Is Nothing Then Return
            _tip.SetToolTip(control, If(info Is Nothing, Nothing, info.ToString()))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Metro.ColorTables

    ''' <summary>The canvas and base colours a Metro colour table is made from.</summary>
    Public Class MetroColorGeneratorParameters
        Public Property CanvasColor As Color
        Public Property BaseColor As Color

        Public Sub New(canvasColor As Color, baseColor As Color)
            Me.CanvasColor = canvasColor
            Me.BaseColor = baseColor
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Rendering

    Public Class SuperTabLinearGradientColorTable
        Public Property AdaptiveGradient As Nullable(Of Boolean)
        Public Property Colors As Color() = New Color() {}
    End Class

    Public Class SuperTabColorTable
        Public Property Background As New SuperTabLinearGradientColorTable()
    End Class

End Namespace
