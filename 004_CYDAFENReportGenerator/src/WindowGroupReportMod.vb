' Builds report data for glazing from the 3D model: each used, exported window group, and each
' used, exported window on its own, becomes an objWindowGroup with its windows, their offsets,
' their numbers and its overall extent. createWindowGroupBitmaps draws each group at a scale that
' keeps it within 18 cm at 96 DPI. getWindowDataFromTBD matches each window's pane and frame GUIDs
' to building elements in the thermal document and attaches shared construction records.
' CalculateAreaWeightedUValue combines pane and frame areas into one U-value per group. The list
' filled by getWindowGroupDataFromT3D is what the other three methods read. NaturalComparer orders
' strings with numeric runs compared as numbers.
Option Explicit On
Option Infer Off
Imports System.Text.RegularExpressions
Imports System.Drawing.Imaging
Imports Microsoft.Reporting.WinForms
Imports CYDAFEN.Controls
Imports CYDAFEN.ReportGenerator.Data

Friend Module WindowGroupReportMod
#Region "GET DATA"

    ''' <summary>
    ''' Every used window group and window name must be a key of userSettingsDict or the method
    ''' throws; a false export flag skips the item. Results are appended to listForWindowGroups, and
    ''' the function returns True whenever it completes.
    ''' </summary>
    Public Function getWindowGroupDataFromT3D(ByVal theT3D As TAS3D.T3DDocument,
                                     ByRef listForWindowGroups As List(Of objWindowGroup),
                                     ByVal userSettingsDict As Dictionary(Of String, pnlWindowGroupReport.WindowItem)) As Object

        'Get the windowGroups
        Dim intCurWinGroupNum As Integer = 1
        Dim intCurWindowNum As Integer

        With theT3D.Building
            ' Indexes are 1-based, and the loop stops at the first index with no group, so any
            ' group after a gap is never read.
            While .GetWindowGroup(intCurWinGroupNum) IsNot Nothing
                Dim curMainWinGroup As TAS3D.WindowGroup = .GetWindowGroup(intCurWinGroupNum)
                ' Skipped groups still advance the counter, so each exported group's number is its
                ' index in the 3D document and may leave gaps.
                If curMainWinGroup.isUsed <> 1 Then
                    intCurWinGroupNum += 1
                    Continue While
                End If

                'Check dictionary says to export this window group.
                If userSettingsDict.ContainsKey(curMainWinGroup.name) Then
                    If Not userSettingsDict(curMainWinGroup.name).export Then
                        intCurWinGroupNum += 1
                        Continue While
                    End If
                Else
                    Throw New System.Exception(RM.GetString("UnexpectedErrorGettingArgs"))
                End If

                'Create a window group object for this, updated later to have area and UValue
                Dim curWindowGroupResultsObj As New objWindowGroup(curMainWinGroup.name, intCurWinGroupNum)

                'For this maingroup goes through everything
                WindowGroupRecursive(curMainWinGroup, 0, 0, curWindowGroupResultsObj, 1)
                listForWindowGroups.Add(curWindowGroupResultsObj)

                intCurWinGroupNum += 1
            End While

            'Get the Windows
            'Need a window group for it
            intCurWindowNum = 1
            While .GetWindow(intCurWindowNum) IsNot Nothing
                Dim curWindow As TAS3D.window = .GetWindow(intCurWindowNum)
                If curWindow.isUsed <> 1 Then
                    intCurWindowNum += 1
                    Continue While
                End If


                'Used this way so doesn't add windowgroup no. to windows that are not part of a window group
                'Check if window is in the dictionary of windows...
                If userSettingsDict.ContainsKey(curWindow.name) Then
                    If Not userSettingsDict(curWindow.name).export Then
                        ' A skipped window does not advance the group counter, unlike a skipped
                        ' group, so standalone windows are numbered with no gaps.
                        intCurWindowNum += 1
                        Continue While
                    End If
                Else
                    Throw New System.Exception(RM.GetString("UnexpectedErrorGettingArgs"))
                End If

                Dim curWindowGroupResultsObj As New objWindowGroup(curWindow.name, intCurWinGroupNum)
                ' A standalone window sits at offset 0,0 as window 1, and its group's extent is
                ' simply its own height and width.
                Dim curResultsWindow As New objWindow(curWindow.name, 0.0, 0.0, curWindow.height, curWindow.width, curWindow.frameWidth, curWindow.transparent, 1, curWindow.colour, New System.Guid(curWindow.paneGUID), New System.Guid(curWindow.frameGUID), CType(curWindow.positionType, objWindow.WindowTypes))

                'Assign the object as the windowgroup's parent
                curResultsWindow.ParentWindowGroup = curWindowGroupResultsObj
                curWindowGroupResultsObj.AddWindow(curResultsWindow)
                curWindowGroupResultsObj.heightOfWindowGroup = curResultsWindow.Height
                curWindowGroupResultsObj.widthOfWindowGroup = curResultsWindow.Width

                listForWindowGroups.Add(curWindowGroupResultsObj)

                intCurWinGroupNum += 1
                intCurWindowNum += 1
            End While

        End With

        Return True

    End Function

    'This has the window group as current window group
    Private Sub WindowGroupRecursive(ByVal currentWindowGroup As TAS3D.WindowGroup,
                                     ByVal currentXOffset As Double,
                                     ByVal currentYOffset As Double,
                                     ByRef curWindowGroupResultsObj As objWindowGroup,
                                     ByRef windowNumber As Integer)

        ' GetChild is passed these variables, and their values afterwards are used as the child's
        ' offset within the current group.
        Dim curChildXOffset As Double
        Dim curChildYOffset As Double

        'Loops through the windows/windowgroups for the current windowgroup.
        Dim curChildIndex As Integer = 1
        Dim objCurChild As Object

        ' GetChild is called once to test for a child and again to fetch it. The loop ends at the
        ' first child index that returns Nothing.
        While Not currentWindowGroup.GetChild(curChildIndex, curChildXOffset, curChildYOffset, 0) Is Nothing

            objCurChild = currentWindowGroup.GetChild(curChildIndex, curChildXOffset, curChildYOffset, 0)

            'If the object is a child window then create the window and add it to the windowgroup object
            If TypeOf objCurChild Is TAS3D.window Then
                Dim curT3DWindow As TAS3D.window = DirectCast(objCurChild, TAS3D.window)
                ' The window's offset is the running sum of all ancestor offsets plus its own, so
                ' nested windows are placed relative to the top-level group.
                Dim curWindow As New objWindow(curT3DWindow.name, currentXOffset + curChildXOffset, currentYOffset + curChildYOffset, curT3DWindow.height, curT3DWindow.width, curT3DWindow.frameWidth, curT3DWindow.transparent, windowNumber, curT3DWindow.colour, New System.Guid(curT3DWindow.paneGUID), New System.Guid(curT3DWindow.frameGUID), CType(curT3DWindow.positionType, objWindow.WindowTypes))

                'Assign the object as the windowgroup's parent
                curWindow.ParentWindowGroup = curWindowGroupResultsObj
                curWindowGroupResultsObj.AddWindow(curWindow)

                ' The extent grows to the furthest top and right edges measured from the group's
                ' origin. It is never reduced.
                If curWindowGroupResultsObj.heightOfWindowGroup < curWindow.YOffset + curWindow.Height Then
                    curWindowGroupResultsObj.heightOfWindowGroup = curWindow.YOffset + curWindow.Height
                End If
                If curWindowGroupResultsObj.widthOfWindowGroup < curWindow.XOffset + curWindow.Width Then
                    curWindowGroupResultsObj.widthOfWindowGroup = curWindow.XOffset + curWindow.Width
                End If

                'If windowgroup, then send it straight back in here
            ElseIf TypeOf objCurChild Is TAS3D.WindowGroup Then
                WindowGroupRecursive(DirectCast(objCurChild, TAS3D.WindowGroup), currentXOffset + curChildXOffset, currentYOffset + curChildYOffset, curWindowGroupResultsObj, windowNumber)

                ' This undoes the increment below, so a nested group takes no number of its own.
                ' For window A, subgroup {B, C} and window D, the numbers are A=1, B=2, C=3 and
                ' D=4.
                windowNumber -= 1
            End If

            windowNumber += 1
            curChildIndex += 1

        End While

    End Sub

#End Region

#Region "GENERATE WINDOW GROUP BITMAPS"

    Public Sub createWindowGroupBitmaps(ByRef listOfWindowGroups As List(Of objWindowGroup))

        Dim scale As Integer = 100

        For Each curWindowGroup As objWindowGroup In listOfWindowGroups
            scale = 100

            ' 37.795… is 96/2.54, the pixels per centimetre at 96 DPI, so this gives the group's
            ' width in cm when drawn at scale 100.
            Dim cmWidthOfGroup As Single = CType(curWindowGroup.widthOfWindowGroup * 100 / 37.79527559055118, Single)
            Dim cmHeightOfGroup As Single = CType(curWindowGroup.heightOfWindowGroup * 100 / 37.79527559055118, Single)

            'Reduce the scale if too big to fit on page
            If cmWidthOfGroup > 18 Then
                ' 680.31 is 18 × 37.795…, which is 18 cm in pixels. A width of 10 gives 26.46 cm,
                ' so the scale becomes CInt(68.03) = 68 and the bitmap is 680 px wide.
                scale = CInt(680.3149606299213 / curWindowGroup.widthOfWindowGroup)
            End If
            If cmHeightOfGroup > 18 Then
                Dim intTest As Double = 680.3149606299213 / curWindowGroup.heightOfWindowGroup
                ' The height can only lower the scale set from the width, so both dimensions end
                ' up within 18 cm.
                If intTest < scale Then scale = CInt(intTest)   'Use smaller scale if allows down
            End If

            'Create bitmap area
            Dim intBitmapWidth As Integer = CInt(Math.Round(curWindowGroup.widthOfWindowGroup * scale, 0))
            Dim intBitmapHeight As Integer = CInt(Math.Round(curWindowGroup.heightOfWindowGroup * scale, 0))

            Dim myBitMap As System.Drawing.Bitmap = New System.Drawing.Bitmap(intBitmapWidth, intBitmapHeight)
            Dim myImage As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(myBitMap)
            Dim myFont As System.Drawing.Font = New System.Drawing.Font("Calibri", 12, System.Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point)
            Dim myStrFormat As New System.Drawing.StringFormat
            myStrFormat.Alignment = StringAlignment.Center
            myStrFormat.LineAlignment = StringAlignment.Center

            myImage.Clear(System.Drawing.Color.White)
            myBitMap.SetResolution(96.0F, 96.0F)
            Dim curWindows As List(Of objWindow) = curWindowGroup.GetWindows

            'Create the rectangles and the text
            For Each curWindow As objWindow In curWindows
                ' The frame width is scaled like the geometry. Inset alignment keeps the frame
                ' stroke inside the window's rectangle.
                Dim myPen As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(CInt(curWindow.WindowColour)), CSng(curWindow.FrameWidth * scale))
                myPen.Alignment = Drawing2D.PenAlignment.Inset
                ' Bitmap Y runs downward while window offsets are measured up from the group's
                ' bottom, so the top edge is the group height minus the window's top.
                Dim returnMyRectangle As New System.Drawing.Rectangle(CInt(Math.Round(curWindow.XOffset * scale)), CInt(Math.Round((curWindowGroup.heightOfWindowGroup - curWindow.YOffset - curWindow.Height) * scale)), CInt(Math.Round(curWindow.Width * scale)), CInt(Math.Round(curWindow.Height * scale)))

                ' Transparent windows are not filled and show the white background. The number is
                ' drawn before the outline, so the frame paints over the text where they overlap.
                If curWindow.IsTrans = False Then
                    'Draw filled rectangle first
                    Dim FillBrush As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(CInt(curWindow.WindowColour)))
                    myImage.FillRectangle(FillBrush, returnMyRectangle)
                End If

                'Write out the window number
                myImage.DrawString(curWindow.WindowNumber.ToString, myFont, System.Drawing.Brushes.Black, returnMyRectangle, myStrFormat)

                'draw outline around inside
                myImage.DrawRectangle(myPen, returnMyRectangle)

            Next

            ' The image width is converted to cm at 96 DPI. Half of what remains of 18.25 cm
            ' becomes the padding on each side; a 680 px image is 17.99 cm, giving 0.13.
            Dim WidthOfImage As Single = CSng(myBitMap.Width / (myBitMap.HorizontalResolution / 2.54))
            Dim TotalMarginalPadding As Single = CSng(18.25 - WidthOfImage)
            Dim SinglePadding As Single = TotalMarginalPadding / 2.0F
            curWindowGroup.ImagePadding = SinglePadding
            curWindowGroup.WindowGroupImage = myBitMap

        Next
    End Sub

#End Region

#Region "CREATE TBD DATA"


    ''' <summary>
    ''' Each window must have a pane or a frame with area. A part with area must have a named
    ''' building element and a construction, or an exception is raised.
    ''' </summary>
    Public Sub getWindowDataFromTBD(ByVal theTBD As TBD.TBDDocument,
                                    ByRef listOfWindowGroups As List(Of objWindowGroup),
                                    ByRef constrDict As Dictionary(Of String, objConstructionForWindow))

        With theTBD.Building
            For Each curWinGroupObj As objWindowGroup In listOfWindowGroups
                For Each curWinObj As objWindow In curWinGroupObj.GetWindows
                    'Get construction from pane guid
                    Dim curBE As TBD.buildingElement
                    ' A pane with zero area needs a frame with area; otherwise the window counts
                    ' as missing. A pane with area whose element has no name also counts as
                    ' missing.
                    curBE = .FindBuildingElement(curWinObj.PaneGUID.ToString)

                    'Only if there is pane area (could be zero if transparent but that transparent part not taken into account (for instance kitchen windows))
                    If curWinObj.PaneArea = 0 Then
                        'Check there is a frame then, if not throw exception
                        If curWinObj.FrameArea = 0 Then Throw New Exception(FmtStr("WindowGroupReport_MissingWindow", curWinObj.Name))
                    Else
                        'Pane area >0, so check for a pane construction - throw exception if missing
                        If curBE.name = vbNullString Then Throw New Exception(FmtStr("WindowGroupReport_MissingWindow", curWinObj.Name))
                        curWinObj.PaneConstruction = getConstructionData(curBE, constrDict)
                    End If

                    'Possible that will be no frame if there is only pane for that window.
                    curBE = .FindBuildingElement(curWinObj.FrameGUID.ToString)
                    ' A window with no frame area reuses the pane construction as its frame
                    ' construction.
                    If curWinObj.FrameArea = 0 Then
                        curWinObj.FrameConstruction = curWinObj.PaneConstruction
                    Else
                        'Frame area >0, so check for frame construction to assign to Frame
                        If curBE.name = vbNullString Then Throw New Exception(FmtStr("WindowGroupReport_MissingWindow", curWinObj.Name))
                        curWinObj.FrameConstruction = getConstructionData(curBE, constrDict)
                    End If

                    ' This runs after the frame has been read. A window that is all frame
                    ' therefore gets the frame construction for its pane as well.
                    If curWinObj.PaneArea = 0 Then curWinObj.PaneConstruction = curWinObj.FrameConstruction
                Next
            Next
        End With

    End Sub

    'Gets the construction data
    Public Function getConstructionData(ByVal BE As TBD.buildingElement, ByRef constrDict As Dictionary(Of String, objConstructionForWindow)) As objConstructionForWindow
        ' Constructions are cached by name in constrDict, so all windows sharing a construction
        ' share one objConstructionForWindow record.
        Dim theConstruction As TBD.Construction = BE.GetConstruction
        If theConstruction Is Nothing Then Throw New Exception(FmtStr("WindowGroupReport_ConstructionNotAssigned", BE.name))

        If constrDict.ContainsKey(theConstruction.name) Then
            Return constrDict(theConstruction.name)
        Else
            Dim [CType] As objConstructionForWindow.ConstructionType

            If theConstruction.type = TBD.ConstructionTypes.tcdTransparentConstruction Then
                [CType] = objConstructionForWindow.ConstructionType.Transparent
            Else
                [CType] = objConstructionForWindow.ConstructionType.Opaque
            End If

            Dim constrData As New objConstructionForWindow(theConstruction.name, New System.Guid(theConstruction.GUID), [CType])

            'Get the UValues!
            Dim UValues As Array
            Try
                ' Any failure or a result that is not an array ends the report. An exception from
                ' the call is reported as a construction not created correctly.
                UValues = TryCast(theConstruction.GetUValue(), Array)
            Catch ex As Exception
                Throw New Exception(FmtStr("WindowGroupReport_ConstructionNotCreatedCorrectly", theConstruction.name))
            End Try
            If UValues Is Nothing Then Throw New Exception(RM.GetString("WindowGroupReport_ObtainingUValueError"))

            ' Transparent constructions take their U-value and glazing optics. Otherwise the
            ' branch below fills horizontal, upward and downward flow U-values when [CType] equals
            ' 0.
            If [CType] = objConstructionForWindow.ConstructionType.Transparent Then
                'Get the glazing values
                Dim glazingValues As Array = TryCast(theConstruction.GetGlazingValues, Array)
                If glazingValues Is Nothing Then Throw New Exception(RM.GetString("WindowGroupReport_ObtainingUValueError"))

                With constrData
                    .UValueTrans = CDbl(UValues(7))
                    .LightTrans = CSng(glazingValues(1)) 'non directional transmittance
                    .LightReflectance = CSng(glazingValues(2))    'non directional light reflectance

                    'solar transmittances/abs these are not directional - not used for opaque
                    .SolarDirectTrans = CSng(glazingValues(3)) 'non directional transmittance of glazing treated as solar here
                    .DirectReflectance = CSng(glazingValues(4))    'non directional solar reflectance
                    .DirectSolarAbsorptance = CSng(glazingValues(5))
                    .GValue = CSng(glazingValues(6))

                End With
            ElseIf [CType] = 0 Then
                'Get opaque UValues
                With constrData
                    .UValueOpaqueHorFlow = CSng(UValues(1))
                    .UValueOpaqueUpFlow = CSng(UValues(2))
                    .UValueOpaqueDownFlow = CSng(UValues(3))
                End With
            End If

            ' The record is cached only after all values have been read, so a construction that
            ' fails is never cached and fails again for the next window that uses it.
            constrDict.Add(theConstruction.name, constrData)
            Return constrData
        End If
    End Function

#End Region


    ''' <summary>
    ''' Each group's U-value is the sum of U × area over all pane and frame parts divided by the
    ''' total area. A pane of 1.2 at 1.4 and a frame of 0.3 at 2.0 give 2.28 / 1.5 = 1.52.
    ''' </summary>
    Public Sub CalculateAreaWeightedUValue(ByRef listOfWindowGroups As List(Of objWindowGroup))
        'Calculate area-weighted U value for each window group
        For Each curWinGroupObj As objWindowGroup In listOfWindowGroups
            Dim totalArea As Single = 0
            Dim totalUxA As Single = 0

            For Each curWinObj As objWindow In curWinGroupObj.GetWindows
                totalArea += curWinObj.PaneArea + curWinObj.FrameArea
                totalUxA += (curWinObj.PaneArea * curWinObj.PaneUValue) + (curWinObj.FrameArea * curWinObj.FrameUValue)
            Next

            curWinGroupObj.TotalWindowArea = totalArea
            ' This is Single division, so a group with zero total area gets NaN rather than an
            ' exception.
            curWinGroupObj.AreaWeightedUValue = totalUxA / totalArea
        Next
    End Sub

End Module

''' <summary>
''' Orders strings so that runs of digits compare by value, for example "Win2" before "Win10". The
''' split form of each string is cached.
''' </summary>
Public Class NaturalComparer
    Inherits Comparer(Of String)
    Implements IDisposable

    ''' <summary>
    ''' Holds each string seen with its split parts. It grows with every distinct string until
    ''' Dispose clears it.
    ''' </summary>
    Private table As Dictionary(Of String, String())

    Public Sub New()
        table = New Dictionary(Of String, String())()
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        table.Clear()
        table = Nothing
    End Sub

    Public Overrides Function Compare(ByVal x As String, ByVal y As String) As Integer
        If x = y Then
            Return 0
        End If

        Dim x1 As String() = Nothing
        If Not table.TryGetValue(x, x1) Then
            ' The capturing group keeps the digit runs in the split, so "Win10b" becomes
            ' {"Win","10","b"} and "Win2" becomes {"Win","2",""}.
            x1 = Regex.Split(x.Replace(" ", " "), "([0-9]+)")
            table.Add(x, x1)
        End If
        Dim y1 As String() = Nothing
        If Not table.TryGetValue(y, y1) Then
            y1 = Regex.Split(y.Replace(" ", " "), "([0-9]+)")
            table.Add(y, y1)
        End If

        Dim i As Integer = 0
        While i < x1.Length AndAlso i < y1.Length
            If x1(i) <> y1(i) Then
                ' The first part that differs decides the order. For "Win2" against "Win10", part
                ' 1 compares 2 with 10, giving -1.
                Return PartCompare(x1(i), y1(i))
            End If
            i += 1
        End While
        If y1.Length > x1.Length Then
            Return 1
        ElseIf x1.Length > y1.Length Then
            Return -1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Two parts compare as numbers only when both parse as Integer. Otherwise the comparison is
    ''' the culture-sensitive String.CompareTo, which also covers digit runs too long for Integer.
    ''' </summary>
    Private Shared Function PartCompare(ByVal left As String, ByVal right As String) As Integer
        Dim x As Integer
        Dim y As Integer
        ' Parts such as "07" and "7" differ as text but are equal as numbers, so Compare returns 0
        ' for the two strings at that point.
        If Not Integer.TryParse(left, x) Then
            Return left.CompareTo(right)
        End If
        If Not Integer.TryParse(right, y) Then
            Return left.CompareTo(right)
        End If
        Return x.CompareTo(y)
    End Function

End Class
