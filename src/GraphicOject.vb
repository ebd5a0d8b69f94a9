''' <summary>
''' Holds the saved data of an embroidery design and the program's settings, and controls which
''' types a saved file may bring back. GraphicOject carries a graphic's points, stitch, fill, satin,
''' cutwork and lettering settings. Its NonSerialized GraphicsPath and list caches are not written,
''' so a loaded object has them as Nothing until InitializeComponents recreates them. A new object
''' gets its starting stitch settings from SetToDefaults. GraphicOject and PointColumnGroup compare,
''' sort, hash and test equality by their Single ID alone, and DesignFileBinder checks each type a
''' stream names before it is read.
''' </summary>
<Serializable()> Public Class GraphicOject
    Implements IEquatable(Of GraphicOject)
    Implements IComparable(Of GraphicOject)

    Public PointTypes As New List(Of String)
    Public PathPoints As New List(Of PointF)
    Public HandlePoints As New List(Of PointF)
    Public StichLinePoints As New List(Of PointF)
    Public _Closed As Boolean
    Public _Color As New System.Drawing.Color
    Public ColorStiches As New System.Drawing.Color
    Public _ConstuctionLine As Boolean
    Public _ColorNumber As Integer
    Public PathPointsFlattened As New List(Of PointF)
    ''' <summary>
    ''' GraphicsPath is not serializable, so these drawing caches are left out of saved data and
    ''' come back as Nothing after loading; InitializeComponents must run before anything draws with
    ''' them.
    ''' </summary>
    <NonSerialized()> Public MainPath As New System.Drawing.Drawing2D.GraphicsPath
    <NonSerialized()> Public MainPathFlattened As New System.Drawing.Drawing2D.GraphicsPath
    <NonSerialized()> Public StichPath As New System.Drawing.Drawing2D.GraphicsPath
    <NonSerialized()> Public HandlePath As New List(Of System.Drawing.Drawing2D.GraphicsPath)
    <NonSerialized()> Public OverThisHandle As Integer
    Public StichObjectPoints As New List(Of PointF)
    <NonSerialized()> Public StichObjectTransformed As New System.Drawing.Drawing2D.GraphicsPath
    <NonSerialized()> Public JumpPath As New System.Drawing.Drawing2D.GraphicsPath
    Public StichLength As New Single
    Public TypeOfStichLine As String = ""
    ''' <summary>
    ''' Public backing field for ID; the ID property adds nothing to it, so writing either one
    ''' changes how the object compares, sorts and hashes.
    ''' </summary>
    Public _ID As Single
    Public LockAtStart As Boolean
    Public LockAtEnd As Boolean
    ''' <summary>
    ''' The Bitmap is saved with the graphic, and DesignFileBinder admits Bitmap so it can be read
    ''' back.
    ''' </summary>
    Public Image As Bitmap
    Public ImageX As Single
    Public ImageY As Single
    Public ImageScale As Single
    Public ShowImage As Boolean

    Public PatternScale As Single
    Public PatternCount As Integer
    Public PatternOffset As Single
    Public PatternAuto As Boolean
    Public AddStitchesToLines As Boolean
    ''' <summary>
    ''' These flags are not saved, so a loaded object always starts with both False.
    ''' </summary>
    <NonSerialized()> Public PathNeedsUpdate As Boolean
    <NonSerialized()> Public StichesNeedUpdate As Boolean
    Public GroupGUID As Guid

    Public CurveCloseness As Single
    Public SatinWidthInside As Single
    Public SatinWidthOutside As Single
    Public SatinSpacing As Single
    Public EvenSpacing As Boolean
    Public Taper As String = ""

    Public Angle As Single
    Public Spacing As Single

    Public ProgWidth As Integer
    Public ProgHeight As Integer
    Public Filename As String = ""
    Public ProgOffset As Integer
    Public ProgRandom As Boolean

    Public PatternIncX As Single
    Public PatternIncY As Single
    Public FillOffsetX As Single
    Public FillOffsetY As Single
    Public FillState As String = ""
    Public Opacity As Single
    Public Hide As Boolean

    Public SatinManual As Boolean
    ''' <summary>
    ''' Nested graphics serialize with their parent, so a saved graphic carries its children and
    ''' their settings.
    ''' </summary>
    Public ChildGraphic As New List(Of GraphicOject)
    Public SatinEditType As String = ""
    Public SatinSpacingSide As String = ""
    Public IsUnderlay As Boolean

    Public EditFillOrder As String = ""
    Public SectionOrdering As New List(Of SectionOrderingClass)
    Public IsSectionStartPath As Boolean
    Public SectionID As Integer
    ''' <summary>
    ''' Default section combination string, kept as text.
    ''' </summary>
    Public CombineSections As String = "0:1"
    Public SoftFillEdge As Boolean
    Public EditJumpStitches As String = ""
    Public JumpAnchorPoints As New List(Of PointF)
    Public NumberOfCutters As String
    Public CutLineLength As Integer
    Public TabSize As Integer
    Public CutterSpacing As Integer
    Public IsAdded As Boolean
    Public IsHole As Boolean
    Public AddStitchesToJumpLines As Boolean

    Public CurrentSectionSelectedItem As Integer
    Public CurrentTopOfGridItem As Integer

    Public StitchPatternFilename As String = ""

    Public Selected As Boolean
    Public LetterID As String = ""
    Public LetteringFilename As String = ""
    Public LetteringText As String
    Public LetteringScale As Single
    Public FitToLine As Boolean
    Public TextSpacingAuto As String = "Auto"
    Public TextSpacing As New List(Of Integer)
    Public TextStartOffset As Integer
    Public TextEndOffset As Integer
    Public TextSpacingValue As Integer
    Public CanScaleLetters As Boolean
    Public LetterIsNotStitched As New List(Of Boolean)
    Public NodeSnaps As New List(Of NodeSnapsClass)
    <NonSerialized> Public FigureInsideEndpoints As New List(Of Integer)
    <NonSerialized> Public FigureOutsideEndpoints As New List(Of Integer)
    <NonSerialized> Public StichStartPath As New System.Drawing.Drawing2D.GraphicsPath
    <NonSerialized> Public StichEndPath As New System.Drawing.Drawing2D.GraphicsPath
    <NonSerialized> Public StitchLineInfo As New List(Of StitchPointProperties)
    <NonSerialized> Public SectionPath As New List(Of System.Drawing.Drawing2D.GraphicsPath)
    Public FeatherInside As Single
    Public FeatherOutside As Single
    Public GradientFilename As String = ""

    Public SpacingMax As Single
    ''' <summary>
    ''' Orders graphics by ID, so sorting a list puts them in ascending ID order; a Nothing argument
    ''' returns 1, placing Nothing before every object.
    ''' </summary>
    Public Function CompareTo(comparePart As GraphicOject) As Integer Implements IComparable(Of GraphicOject).CompareTo
        If comparePart Is Nothing Then
            Return 1
        Else
            Return Me.ID.CompareTo(comparePart.ID)
        End If
    End Function
    ''' <summary>
    ''' CInt rounds the Single ID to the nearest whole number, with halves going to the even one:
    ''' IDs 2.5 and 2.4 both hash to 2, 3.5 hashes to 4. Equal IDs always give equal hashes, which
    ''' is what hash-based collections need.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return CInt(Me.ID)
    End Function

    ''' <summary>
    ''' Only the IDs are compared, so two graphics with different points but the same ID count as
    ''' equal, for example in List.Contains, IndexOf and Remove.
    ''' </summary>
    Public Overloads Function Equals(other As GraphicOject) As Boolean Implements IEquatable(Of GraphicOject).Equals
        If other Is Nothing Then
            Return False
        End If
        Return ID.Equals(other.ID)
    End Function
    Public Property ID As Single
        Set(value As Single)
            _ID = value
        End Set
        Get
            Return _ID
        End Get
    End Property
    Public Sub InitializeComponents()
        MainPath = New System.Drawing.Drawing2D.GraphicsPath
        MainPathFlattened = New System.Drawing.Drawing2D.GraphicsPath
        StichPath = New System.Drawing.Drawing2D.GraphicsPath
        HandlePath = New List(Of System.Drawing.Drawing2D.GraphicsPath)
        StichObjectTransformed = New System.Drawing.Drawing2D.GraphicsPath
        FigureInsideEndpoints = New List(Of Integer)
        FigureOutsideEndpoints = New List(Of Integer)
        JumpPath = New System.Drawing.Drawing2D.GraphicsPath
        StichStartPath = New System.Drawing.Drawing2D.GraphicsPath
        StichEndPath = New System.Drawing.Drawing2D.GraphicsPath
        StitchLineInfo = New List(Of StitchPointProperties)
        SectionPath = New List(Of System.Drawing.Drawing2D.GraphicsPath)
    End Sub
    ''' <summary>
    ''' Resets only these stitch, fill, satin and cutwork settings; points, paths, ID and flags are
    ''' left alone. ColorNumber is set first because Color is looked up from it.
    ''' </summary>
    Public Sub SetToDefaults()
        ColorNumber = 1
        Color = getColorFromIndex(ColorNumber)
        StichLength = 30
        TypeOfStichLine = "Single"
        PatternAuto = True
        AddStitchesToLines = False
        CurveCloseness = 1
        SatinSpacing = 4
        SatinWidthInside = 20
        SatinWidthOutside = 20
        Angle = 0
        Spacing = 2
        Taper = "None"
        PatternIncX = 1
        PatternIncY = 1
        FillOffsetX = 0
        FillOffsetY = 0
        SatinEditType = "Curve"
        ProgWidth = 100
        ProgHeight = 100
        ProgOffset = 0
        ProgRandom = False
        FillState = "Auto"
        EditFillOrder = "Auto"
        EditJumpStitches = "Auto"
        NumberOfCutters = "2 Cutwork Needles"
        CutLineLength = 300
        TabSize = 0
        CutterSpacing = 3
    End Sub
    Public Property ColorNumber As Integer
        Set(value As Integer)
            _ColorNumber = value

        End Set
        Get
            Return _ColorNumber
        End Get
    End Property
    Public Property Color As System.Drawing.Color
        Set(ByVal value As System.Drawing.Color)
            _Color = value
        End Set
        Get
            ' In a Get block, assigning to the property's own name sets the value returned, as
            ' with a function name; it does not call the setter.
            Color = _Color
        End Get
    End Property
    Public Property Closed As Boolean
        Set(ByVal value As Boolean)
            _Closed = value
        End Set
        Get
            Closed = _Closed
        End Get
    End Property

    Public Property ConstructionLine As Boolean
        Set(ByVal value As Boolean)
            _ConstuctionLine = value
        End Set
        Get
            ConstructionLine = _ConstuctionLine

        End Get
    End Property
End Class
''' <summary>
''' Because it is serializable, a buffer and every graphic in it can go through binary
''' serialization, which drops each graphic's NonSerialized caches.
''' </summary>
<Serializable()> Public Class UndoBuffer
    Public GraphicInstance As New List(Of GraphicOject)
End Class

<Serializable()> Public Class PointColumn
    Public Points As New List(Of PointF)
    Public Pattern As New List(Of Boolean)
    Public ColumnStartPointIndex As New List(Of Integer)
    Public ColumnEndPointIndex As New List(Of Integer)
    Public Section As New List(Of Integer)
    Public TotalSections As Integer = 0
    Public ColumnStartPoint As PointF
    Public ColumnEndPoint As PointF
    Public ColumnSpacing As Single
End Class

''' <summary>
''' Uses the same ID-only identity as GraphicOject: null sorts first, and CInt rounding gives the
''' hash.
''' </summary>
<Serializable()> Public Class PointColumnGroup
    Implements IEquatable(Of PointColumnGroup)
    Implements IComparable(Of PointColumnGroup)

    Public Columns As New List(Of PointColumn)
    Public _ID As Single
    Public SectionNumber As Integer
    Public NextID As Integer
    Public Function CompareTo(comparePart As PointColumnGroup) As Integer Implements IComparable(Of PointColumnGroup).CompareTo
        If comparePart Is Nothing Then
            Return 1
        Else
            Return Me.ID.CompareTo(comparePart.ID)
        End If
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return CInt(Me.ID)
    End Function

    Public Overloads Function Equals(other As PointColumnGroup) As Boolean Implements IEquatable(Of PointColumnGroup).Equals
        If other Is Nothing Then
            Return False
        End If
        Return ID.Equals(other.ID)
    End Function

    Public Property ID As Single
        Set(value As Single)
            _ID = value
        End Set
        Get
            Return _ID
        End Get
    End Property
End Class
<Serializable()> Public Class NodeSnapsClass
    Public Type As String
    Public NodeList As New List(Of Integer)
End Class
<Serializable()> Public Class StitchPointProperties
    ''' <summary>
    ''' Fills all five fields at once, so an entry always records its section, stitch type and
    ''' start, middle and end markers together.
    ''' </summary>
    Public Sub New(MySectionID As Integer, MyStitchType As Integer, MyIsMiddle As Boolean, MyIsStart As Boolean, MyIsEnd As Boolean)
        SectionID = MySectionID
        StitchType = MyStitchType
        IsMiddle = MyIsMiddle
        IsStart = MyIsStart
        IsEnd = MyIsEnd
    End Sub
    Public SectionID As Integer
    Public StitchType As Integer
    Public IsMiddle As Boolean
    Public IsStart As Boolean
    Public IsEnd As Boolean
End Class
<Serializable()> Public Class SectionOrderingClass
    ''' <summary>
    ''' A new entry starts shown, with IsBackwards and IsStartStopReversed False.
    ''' </summary>
    Public Sub New(MySectionID As Integer)
        SectionID = MySectionID
        ShowSection = True
    End Sub
    Public SectionID As Integer
    Public IsBackwards As Boolean
    Public ShowSection As Boolean
    Public IsStartStopReversed As Boolean
End Class

<Serializable()> Public Class ApplicationSettings
    ''' <summary>
    ''' Each part starts with its defaults, and each type must itself be Serializable or saving
    ''' the settings fails.
    ''' </summary>
    Public Grid As New GridSettings
    Public LinearPattern As New LinearPatternSettings
    Public CircularPattern As New CircularPatternSettings
    Public MoveByDimension As New MoveByDimensionSettings
    Public Defaults As New ProgramDefaults

End Class
Public Enum UnitOfMeasurement
    Millimeter
    Centimeter
    Inch
End Enum

' Lengths are in design units, tenths of a millimetre: the default hoop is 120 x 120 mm.
<Serializable()> Public Class GridSettings
    Public Units As UnitOfMeasurement = UnitOfMeasurement.Millimeter
    Public Height As Single = 1200
    Public Width As Single = 1200
    ''' <summary>
    ''' In tenths of a millimetre, major lines fall every 10 mm, minor lines every 1 mm, and
    ''' snapping reaches 1 mm.
    ''' </summary>
    Public MajorDivision As Single = 100
    Public MinorDivision As Single = 10
    Public SnapDistance As Single = 10
End Class

' Number counts the original; X and Y are the step between copies, Y shown upward as the dialogs show it.
<Serializable()> Public Class LinearPatternSettings
    Public Number As Integer = 3
    Public X As Single = 100
    Public Y As Single = 0
End Class

' ArcOrCenter: 0 = around an arc from the graphic's centre, 1 = around the centre X, Y.
<Serializable()> Public Class CircularPatternSettings
    Public Radius As Single = 200
    Public StartAngle As Single = 0
    Public X As Single = 0
    Public Y As Single = 0
    Public Number As Integer = 6
    Public TotalAngle As Single = 360
    ''' <summary>
    ''' The defaults agree with each other: 360 / 6 = 60 degrees between copies.
    ''' </summary>
    Public AngleBetween As Single = 60
    Public ArcOrCenter As Integer = 0
End Class

<Serializable()> Public Class MoveByDimensionSettings
    ''' <summary>
    ''' The nudge steps are stored as text, not numbers.
    ''' </summary>
    Public NudgeX As String = "10"
    Public NudgeY As String = "10"
End Class

' The Show/Hide defaults are the menus' designer check states.
<Serializable()> Public Class ProgramDefaults
    Public ObjectScale As Single = 1
    Public RotationAngle As Double = 90
    Public ShowStitchLine As Boolean = True
    Public ShowStitchLinePoints As Boolean = True
    Public ShowPathPoints As Boolean = True
    Public ShowAllCurveHandles As Boolean = True
    Public ShowConstructionLines As Boolean = True
    Public ShowGridLines As Boolean = True
    Public ShowStitchStartStop As Boolean = True
    Public ShowHandleIDs As Boolean = True
    Public ShowJumpLines As Boolean
    Public ShowStitchGuideMarker As Boolean
    Public SnapOn As Boolean
    Public Ruler As Boolean
    Public AddEndPointsPercentage As String = "50"
    Public Splitter1Distace As Integer
    Public Splitter2Distace As Integer
    Public CurrentDirectory As String = ""
    Public StitchDistanceGuideMarker As Single = 30
    Public FontText As String = ""
    ''' <summary>
    ''' The font is saved with the settings; DesignFileBinder admits Font together with FontStyle
    ''' and GraphicsUnit so it can be read back.
    ''' </summary>
    Public MyFont As Font = New Font("Arial", 72)
    Public FontScale As String = "2"
    Public FontResolution As String = "1"
End Class

<Serializable()> Public Class MultiPointsClass
    Public Handle As Integer
    Public ParentCurve As Integer
    Public ChildCurve As Integer
    Public MultiStepIsChild As Boolean
    Public MultiStepGroupID As Guid

End Class

''' <summary>
''' Reads back only the types the program writes into its files (designs, fill and stitch
''' patterns, lettering and settings): its own classes, and the lists, points, colours, images
''' and fonts they hold. A file naming any other type is refused before that type is made.
''' </summary>
Public Class DesignFileBinder
    Inherits Runtime.Serialization.SerializationBinder

    Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
        ' Joins the two parts into an assembly-qualified name; this overload of Type.GetType
        ' returns Nothing instead of throwing when the type cannot be found, so an unknown type
        ' ends in the same exception as a refused one.
        Dim FoundType As Type = Type.GetType(typeName & ", " & assemblyName)
        If FoundType Is Nothing OrElse Not IsWritten(FoundType) Then
            Throw New Runtime.Serialization.SerializationException("The file holds a type that QuadaFen does not save: " & typeName)
        End If
        Return FoundType
    End Function

    Private Shared Function IsWritten(FoundType As Type) As Boolean
        ' Arrays are judged by their element type: Byte() passes because Byte is primitive, and
        ' PointF() passes because PointF is listed.
        If FoundType.IsArray Then Return IsWritten(FoundType.GetElementType())
        If FoundType.IsGenericType Then
            ' List(Of ) is the only generic type allowed, and each of its type arguments must pass
            ' too: List(Of List(Of PointF)) passes through the recursion, while any Dictionary is
            ' refused.
            Return FoundType.GetGenericTypeDefinition() Is GetType(List(Of )) AndAlso FoundType.GetGenericArguments().All(AddressOf IsWritten)
        End If
        ' Every type from the program's own assembly passes, enums such as UnitOfMeasurement
        ' included, as do all primitives and the listed framework types.
        Return FoundType.Assembly Is GetType(DesignFileBinder).Assembly OrElse FoundType.IsPrimitive OrElse
            {GetType(String), GetType(Guid), GetType(PointF), GetType(Color), GetType(Bitmap), GetType(Font), GetType(FontStyle), GetType(GraphicsUnit)}.Contains(FoundType)
    End Function
End Class
