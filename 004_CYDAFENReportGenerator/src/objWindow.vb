''' <summary>
''' Describes one opening for a report: its position, size, frame width and separate pane and frame
''' constructions. From these it derives pane and frame areas, U-values, light and solar values and
''' localised labels. Areas are computed lazily and cached, with zero meaning "not yet computed",
''' and setting Height or Width clears both caches. Construction-based properties read
''' PaneConstruction and FrameConstruction, and the ParentWindowGroup… properties read the group
''' given to ParentWindowGroup, so both must be assigned before they are read. The …ReportedValue
''' properties are separate storage and are not tied to the computed values.
''' </summary>
Public Class objWindow

    ''' <summary>
    ''' The type selects both the placement label and which opaque U-value is used: Wall, Door and
    ''' FullWallHeight share horizontal heat flow, Rooflight uses upward flow and Floor uses
    ''' downward flow. GBXML and WindowGroup get neither a label nor an opaque U-value.
    ''' </summary>
    Public Enum WindowTypes
        Wall
        Rooflight
        Door
        WindowGroup
        Floor
        GBXML
        FullWallHeight
    End Enum

    Public Property Name As String
    Public Property XOffset As Double
    Public Property YOffset As Double


    Public Property WindowNumber As Integer
    Public Property FrameWidth As Double
    Public Property IsTrans As Boolean
    Public Property WindowColour As UInteger

    Public Property PaneGUID As Guid
    Public Property FrameGUID As Guid
    Public Property WindowType As WindowTypes

    Public Property Height As Double
        Get
            Return heightField
        End Get
        Set(value As Double)
            heightField = value
            paneAreaField = 0 'reset the area so it is recalculated
            frameAreaField = 0
        End Set
    End Property
    Public Property Width As Double
        Get
            Return widthField
        End Get
        Set(value As Double)
            widthField = value
            paneAreaField = 0 'reset the area so it is recalculated
            frameAreaField = 0
        End Set
    End Property
    Public Sub New(ByVal windowName As String, ByVal xoff As Double, ByVal yoff As Double, ByVal height As Double, ByVal width As Double, ByVal frameWidth As Double, ByVal isTrans As Boolean, ByVal windowNo As Integer, ByVal colour As UInteger, ByVal windowPaneGUID As Guid, ByVal windowFrameGUID As Guid, ByVal winType As WindowTypes)
        Me.Name = windowName
        Me.XOffset = xoff
        Me.YOffset = yoff
        ' The backing fields are set directly rather than through the Height and Width setters;
        ' the area caches already start at zero here, so the first read still computes them.
        heightField = height
        widthField = width
        Me.FrameWidth = frameWidth
        Me.IsTrans = isTrans
        Me.WindowNumber = windowNo
        Me.WindowColour = colour

        Me.PaneGUID = windowPaneGUID
        Me.FrameGUID = windowFrameGUID
        Me.WindowType = winType

    End Sub

    Private heightField As Double
    Private widthField As Double
    ''' <summary>
    ''' The caches are Single while the dimensions are Double. Because zero is the "not computed"
    ''' marker, an area that truly works out to zero is recalculated on every read.
    ''' </summary>
    Private paneAreaField As Single = 0
    Private frameAreaField As Single = 0
    Public ReadOnly Property PaneArea() As Single
        Get
            ' The pane area is computed on the first read after construction or after a size
            ' change, then reused.
            If paneAreaField = 0 Then
                calcualtePaneArea()
            End If
            Return paneAreaField
        End Get
    End Property

    Public ReadOnly Property FrameArea() As Single
        Get
            If frameAreaField = 0 Then
                calculateFrameArea()
            End If
            Return frameAreaField
        End Get
    End Property

    Private Sub calcualtePaneArea()
        ' Subtracts the frame from both sides of each dimension; for height 1.2, width 1.0 and
        ' frame width 0.1 this gives (1.2 − 0.2) × (1.0 − 0.2) = 0.8.
        paneAreaField = ((heightField - (2 * FrameWidth)) * (widthField - (2 * FrameWidth)))
    End Sub
    Private Sub calculateFrameArea()
        ' The frame area is the total minus the pane, so the pane area must exist first; with the
        ' same numbers the total is 1.2 and the frame area is 1.2 − 0.8 = 0.4.
        Dim totalArea As Single = (heightField * widthField)
        If paneAreaField = 0 Then
            calcualtePaneArea()
        End If
        frameAreaField = totalArea - paneAreaField
    End Sub

    Public ReadOnly Property WindowPlacementStringForReport() As String
        Get
            ' GBXML and WindowGroup fall to Case Else, where the Integer −9999 is returned
            ' implicitly converted to the string "-9999".
            Select Case WindowType
                Case WindowTypes.Wall, WindowTypes.Door, WindowTypes.FullWallHeight
                    Return reportGlobals.RM.GetString("WindowGroupReport_Wall")
                Case WindowTypes.Rooflight
                    Return reportGlobals.RM.GetString("WindowGroupReport_Roof")
                Case WindowTypes.Floor
                    Return reportGlobals.RM.GetString("WindowGroupReport_Floor")
                Case Else
                    Return -9999
            End Select
        End Get
    End Property

    Public Property PaneConstruction As objConstructionForWindow
    Public Property FrameConstruction As objConstructionForWindow

    Public ReadOnly Property PaneUValue() As Single
        Get
            ' A transparent construction has one U-value whatever its orientation; only opaque
            ' constructions choose a value by heat-flow direction. For opaque GBXML openings a
            ' localised error is thrown, and WindowGroup returns −9999.
            If PaneConstruction.TheConstructionType = objConstructionForWindow.ConstructionType.Transparent Then
                Return PaneConstruction.UValueTrans
            Else
                Select Case WindowType
                    Case WindowTypes.Wall, WindowTypes.Door, WindowTypes.FullWallHeight
                        Return PaneConstruction.UValueOpaqueHorFlow
                    Case WindowTypes.Rooflight
                        Return PaneConstruction.UValueOpaqueUpFlow
                    Case WindowTypes.Floor
                        Return PaneConstruction.UValueOpaqueDownFlow
                    Case WindowTypes.GBXML
                        Throw New Exception(reportGlobals.RM.GetString("WindowGroupReport_gbXMLError"))

                    Case Else
                        Return -9999
                End Select
            End If
        End Get
    End Property
    Public ReadOnly Property FrameUValue() As Single
        Get
            ' This applies the same selection as PaneUValue, but to the frame construction.
            If FrameConstruction.TheConstructionType = objConstructionForWindow.ConstructionType.Transparent Then
                Return FrameConstruction.UValueTrans
            Else
                Select Case WindowType
                    Case WindowTypes.Wall, WindowTypes.Door, WindowTypes.FullWallHeight
                        Return FrameConstruction.UValueOpaqueHorFlow
                    Case WindowTypes.Rooflight
                        Return FrameConstruction.UValueOpaqueUpFlow
                    Case WindowTypes.Floor
                        Return FrameConstruction.UValueOpaqueDownFlow
                    Case WindowTypes.GBXML
                        Throw New Exception(reportGlobals.RM.GetString("WindowGroupReport_gbXMLError"))
                    Case Else
                        Return -9999
                End Select
            End If
        End Get
    End Property
    ''' <summary>
    ''' These pass straight through to the assigned constructions, so reading them before
    ''' PaneConstruction or FrameConstruction is set raises a NullReferenceException.
    ''' </summary>
    Public ReadOnly Property PaneLightTrans() As Single
        Get
            Return PaneConstruction.LightTrans
        End Get
    End Property
    Public ReadOnly Property FrameLightTrans() As Single
        Get
            Return FrameConstruction.LightTrans
        End Get
    End Property
    Public ReadOnly Property PaneLightReflectance() As Single
        Get
            Return PaneConstruction.LightReflectance
        End Get
    End Property
    Public ReadOnly Property FrameLightReflectance() As Single
        Get
            Return FrameConstruction.LightReflectance
        End Get
    End Property
    Public ReadOnly Property PaneGValue() As Single
        Get
            Return PaneConstruction.GValue
        End Get
    End Property
    Public ReadOnly Property FrameGValue() As Single
        Get
            Return FrameConstruction.GValue
        End Get
    End Property

    Public ReadOnly Property PaneConstructionTypeString() As String
        Get
            If PaneConstruction.TheConstructionType = objConstructionForWindow.ConstructionType.Transparent Then
                Return reportGlobals.RM.GetString("WindowGroupReport_Transparent")
            Else
                Return reportGlobals.RM.GetString("WindowGroupReport_Opaque")
            End If
        End Get
    End Property
    Public ReadOnly Property FrameConstructionTypeString() As String
        Get
            If FrameConstruction.TheConstructionType = objConstructionForWindow.ConstructionType.Transparent Then
                Return reportGlobals.RM.GetString("WindowGroupReport_Transparent")
            Else
                Return reportGlobals.RM.GetString("WindowGroupReport_Opaque")
            End If
        End Get
    End Property
    Public ReadOnly Property PaneConstructionName() As String
        Get
            Return PaneConstruction.Name
        End Get
    End Property
    Public ReadOnly Property FrameConstructionName() As String
        Get
            Return FrameConstruction.Name
        End Get
    End Property


    Private windowGroupField As objWindowGroup
    ''' <summary>
    ''' The property is write-only; the group is reached only through the ParentWindowGroup…
    ''' properties below.
    ''' </summary>
    Public WriteOnly Property ParentWindowGroup As objWindowGroup
        Set(value As objWindowGroup)
            windowGroupField = value
        End Set
    End Property

    ''' <summary>
    ''' Each of these reads from the assigned group, so they fail with a NullReferenceException
    ''' until ParentWindowGroup has been set.
    ''' </summary>
    Public ReadOnly Property ParentWindowGroupName() As String
        Get
            Return windowGroupField.Name
        End Get
    End Property
    Public ReadOnly Property ParentWindowGroupImageBytes() As Byte()
        Get
            Return windowGroupField.WindowGroupImageBytes
        End Get
    End Property
    Public ReadOnly Property ParentWindowGroupIDInteger() As Integer
        Get
            Return windowGroupField.WindowGroupIDInteger
        End Get
    End Property
    Public ReadOnly Property ParentWindowGroupAverageUValue() As Single
        Get
            Return windowGroupField.AreaWeightedUValue
        End Get
    End Property
    Public ReadOnly Property ParentWindowGroupTotalArea() As Single
        Get
            Return windowGroupField.TotalWindowArea
        End Get
    End Property
    Public ReadOnly Property ParentObjectImagePadding() As Single
        Get
            Return windowGroupField.ImagePadding
        End Get
    End Property

    ''' <summary>
    ''' Nothing here fills these from PaneArea, FrameArea or the U-value properties; they hold
    ''' whatever the caller stores and default to zero.
    ''' </summary>
    Public Property PaneAreaReportedValue() As Single
    Public Property FrameAreaReportedValue() As Single
    Public Property PaneUValueReportedValue() As Single
    Public Property FrameUValueReportedValue() As Single

End Class
