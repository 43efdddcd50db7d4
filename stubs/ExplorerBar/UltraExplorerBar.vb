' Stand-in for the Infragistics explorer bar control (Infragistics.Win.UltraWinExplorerBar), a
' commercial control library that no registry serves. It takes the members the designer sets and
' lays out its groups: each visible group as a header with its container below it, in order; a
' group with Visible False is not shown.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace Infragistics.Win

    Public Enum UIElementBorderStyle
        [Default]
        None
        Solid
        Inset
        InsetSoft
        Raised
        RaisedSoft
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinExplorerBar

    Public Enum GroupStyle
        [Default]
        ControlContainer
        LargeImagesWithText
        SmallImagesWithText
    End Enum

    Public Enum ItemStyle
        [Default]
        Button
        Label
    End Enum

    Public Enum UltraExplorerBarStyle
        ExplorerBar
        Listbar
        OutlookNavigationPane
        Toolbox
        VisualStudio2005Toolbox
    End Enum

    Public Enum UltraExplorerBarViewStyle
        [Default]
        Office2003
        Office2007
        Office2010
    End Enum

    Public Class Margenes
        Public Left As Integer
        Public Right As Integer
        Public Top As Integer
        Public Bottom As Integer
    End Class

    Public Class UltraExplorerBarGroupSettings
        Public Property ContainerHeight As Integer
        Public Property Style As GroupStyle
        Public ReadOnly Property ItemAreaOuterMargins As New Margenes()
    End Class

    Public Class UltraExplorerBarItemSettings
        Public Property Style As ItemStyle
    End Class

    Public Class UltraExplorerBarContainerControl
        Inherits Panel
    End Class

    Public Class UltraExplorerBarGroup
        Public Property Container As UltraExplorerBarContainerControl
        Public Property Text As String = ""
        Public Property Visible As Boolean = True
        Public ReadOnly Property Settings As New UltraExplorerBarGroupSettings()
    End Class

    Public Class UltraExplorerBarGroupsCollection
        Inherits Collection(Of UltraExplorerBarGroup)

        Public Sub AddRange(ByVal groups As UltraExplorerBarGroup())
            For Each g As UltraExplorerBarGroup In groups
                Add(g)
            Next
        End Sub
    End Class

    Public Class UltraExplorerBar
        Inherits Control
        Implements ISupportInitialize

        Private Const AltoEncabezado As Integer = 24
        Private Const Separacion As Integer = 8

        ''' <summary>
        ''' BorderStyle, ImageTransparentColor, Style and ViewStyle are stored but never read, so
        ''' they change nothing drawn, unlike in the Infragistics control, whose look follows them.
        ''' </summary>
        Public Property BorderStyle As Infragistics.Win.UIElementBorderStyle
        Public Property ImageTransparentColor As Color
        Public Property Style As UltraExplorerBarStyle
        Public Property ViewStyle As UltraExplorerBarViewStyle
        Public ReadOnly Property Groups As New UltraExplorerBarGroupsCollection()
        Public ReadOnly Property GroupSettings As New UltraExplorerBarGroupSettings()
        ''' <summary>
        ''' ItemSettings.Style is likewise never read, and a group here holds only a container, with
        ''' no items.
        ''' </summary>
        Public ReadOnly Property ItemSettings As New UltraExplorerBarItemSettings()
        Public ReadOnly Property Margins As New Margenes()

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>The form's InitializeComponent still holds layout suspended here: the groups are placed at once.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Colocar()
            Invalidate()
        End Sub

        ''' <summary>Header rectangles of the visible groups, top to bottom; each container goes below its header.</summary>
        Private Function Encabezados() As List(Of KeyValuePair(Of UltraExplorerBarGroup, Rectangle))
            Dim lista As New List(Of KeyValuePair(Of UltraExplorerBarGroup, Rectangle))
            Dim y As Integer = Margins.Top
            Dim ancho As Integer = Width - Margins.Left - Margins.Right
            For Each g As UltraExplorerBarGroup In Groups
                If g.Visible Then
                    lista.Add(New KeyValuePair(Of UltraExplorerBarGroup, Rectangle)(g, New Rectangle(Margins.Left, y, ancho, AltoEncabezado)))
                    y += AltoEncabezado + g.Settings.ContainerHeight + Separacion
                End If
            Next
            Return lista
        End Function

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Colocar()
        End Sub

        ''' <summary>Hides the containers of hidden groups and places the others below their headers.</summary>
        Private Sub Colocar()
            For Each g As UltraExplorerBarGroup In Groups
                If g.Container IsNot Nothing Then g.Container.Visible = g.Visible
            Next
            Dim margen As Margenes = GroupSettings.ItemAreaOuterMargins
            For Each par In Encabezados()
                If par.Key.Container IsNot Nothing Then
                    par.Key.Container.Bounds = New Rectangle(par.Value.Left + margen.Left, par.Value.Bottom, par.Value.Width - margen.Left - margen.Right, par.Key.Settings.ContainerHeight)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Only a gradient header with the group's text is drawn, and clicks are not handled, so
        ''' groups never collapse or expand as they do in the Infragistics control.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each par In Encabezados()
                Using fondo As New Drawing2D.LinearGradientBrush(par.Value, Color.SteelBlue, Color.LightSteelBlue, Drawing2D.LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(fondo, par.Value)
                End Using
                TextRenderer.DrawText(e.Graphics, par.Key.Text, Font, par.Value, Color.White, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            Next
        End Sub
    End Class

End Namespace
