''' <summary>
''' Base class for a waveform held as a fixed-length circular buffer of single-precision samples,
''' identified by a GUID and stored as a "wave" XML element. Subclasses fill the buffer through
''' SetSampleAt inside DoCalculation, which calculate runs through a private delegate before raising
''' CalculationComplete. Loading reads the "class" attribute to pick the concrete type, then either
''' calls that type's constructor taking the node or falls back to its parameterless constructor
''' followed by LoadFromXML. Reads wrap around the buffer, and the fractional indexer interpolates
''' between neighbouring samples, which drawInto uses to draw one column per pixel.
''' </summary>
Public MustInherit Class WaveAbstract
Implements IGroupItem

    Public Event ItemChanged As IGroupItem.ItemChangedEventHandler Implements IGroupItem.ItemChanged
    Public Event CalculationComplete(Sender As WaveAbstract, e As EventArgs)

    Public MustOverride Property Name As String Implements IGroupItem.Name
    Public MustOverride ReadOnly Property CanSetName As Boolean Implements IGroupItem.CanSetName
    Public MustOverride ReadOnly Property FriendlyTypeName As String Implements IGroupItem.FriendlyTypeName
    Public MustOverride Function Clone() As WaveAbstract
    Protected Friend MustOverride Sub DoCalculation()
    Protected Friend MustOverride Sub AppendToXML(node As Xml.XmlNode)
    Protected Friend MustOverride Sub LoadFromXML(node As Xml.XmlNode)

    Public Shared Function LoadWave(filepath As String) As WaveAbstract
        Dim xml As New Xml.XmlDocument
        xml.Load(filepath)
        ' Only the document's first child is examined; if its name is not "wave", Nothing is
        ' returned.
        Return LoadWave(xml.FirstChild)
    End Function

    Public Shared Function LoadWave(node As Xml.XmlNode) As WaveAbstract
        Dim Wave As WaveAbstract = Nothing

        If (node.Name = "wave") Then
            ' The attribute holds the type's FullName as written by SaveTo, so Type.GetType
            ' resolves it without an assembly-qualified name only for types it can find that way.
            Dim WaveClass As Type = Type.GetType(node.Attributes.GetNamedItem("class").Value)
            If WaveClass Is Nothing OrElse Not GetType(WaveAbstract).IsAssignableFrom(WaveClass) Then
                Return Nothing
            End If
            ' If no constructor accepts an XmlNode, or that constructor throws, the exception is
            ' swallowed and the parameterless constructor plus LoadFromXML is used instead.
            Try
                'try to do it using the fancy xml constructor
                Wave = Activator.CreateInstance(WaveClass, node)
            Catch ex As Exception
                'didn't work, do it the old-fashioned way
                Wave = Activator.CreateInstance(WaveClass)
                Wave.LoadFromXML(node)
            End Try
        End If

        Return Wave
    End Function

    Public Const DEFAULT_SIZE As Integer = 2048

    Private mGuid As Guid
    Private miSize As Integer
    Private mfDoCalc As doCalcDelegate

    ''' <summary>
    ''' The array reference is fixed after construction, so the sample count never changes for an
    ''' instance; only its contents are rewritten.
    ''' </summary>
    Private ReadOnly msSamples() As Single

    Public Sub New(xml As Xml.XmlNode)
        mfDoCalc = New doCalcDelegate(AddressOf doCalc)
        ' The guid and size attributes are optional and fall back to a new GUID and DEFAULT_SIZE.
        mGuid = XMLHelper.ToGUID(xml, "guid", Guid.NewGuid)
        miSize = XMLHelper.ToInt(xml, "size", DEFAULT_SIZE)
        ' Reads and writes use Mod miSize, so a size of zero leaves them dividing by zero.
        ReDim msSamples(0 To miSize - 1)
    End Sub

    Public Sub New()
        mfDoCalc = New doCalcDelegate(AddressOf doCalc)
        mGuid = Guid.NewGuid
        miSize = DEFAULT_SIZE
        ReDim msSamples(0 To miSize - 1)
    End Sub

    Public Sub New(Size As Integer)
        mfDoCalc = New doCalcDelegate(AddressOf doCalc)
        mGuid = Guid.NewGuid
        miSize = Size
        ReDim msSamples(0 To miSize - 1)
    End Sub

    Public ReadOnly Property GUID() As Guid Implements IGroupItem.GUID
        Get
            Return mGuid
        End Get
    End Property

    Public ReadOnly Property Size() As Integer
        Get
            Return miSize
        End Get
    End Property

    Public ReadOnly Property Samples() As Single()
        Get
            ' Callers get a copy, so changing the returned array does not touch the stored
            ' samples.
            Dim aReturn(0 To Size - 1) As Single
            Array.ConstrainedCopy(msSamples, 0, aReturn, 0, miSize)
            Return aReturn
        End Get
    End Property

    Public ReadOnly Property Samples8bit As Byte()
        Get
            Dim aReturn(0 To Size - 1) As Byte
            For i As Integer = 0 To Size - 1
                aReturn(i) = Converter.AsByte(msSamples(i))
            Next
            Return aReturn
        End Get
    End Property

    Default Public Overloads ReadOnly Property SampleAt(Position As Integer) As Single
        Get
            ' Indices wrap in both directions: with size 2048, -1 reads sample 2047 and 2050 reads
            ' sample 2.
            While Position < 0
                Position += miSize
            End While

            Return msSamples(Position Mod miSize)
        End Get
    End Property

    Default Public Overloads ReadOnly Property SampleAt(Position As Single) As Single
        Get
            ' One period spans 0 to 1; other values are shifted by whole periods, and exactly 1 is
            ' kept and later wraps to index 0.
            While Position > 1
                Position -= 1
            End While

            While Position < 0
                Position += 1
            End While

            ' With size 4 and position 0.3, r = 1.2 and iR = 1, giving s1 + 0.2 * (s2 - s1); at
            ' 0.9, iR + 1 = 4 wraps to 0, so the last sample blends into the first.
            Dim r As Single = Position * miSize
            Dim iR As Integer = Int(r)
            Dim fA As Single = Me.SampleAt(iR)
            Dim fB As Single = Me.SampleAt(iR + 1) - fA

            Return fA + (r - iR) * fB
        End Get
    End Property

    Protected Sub SetSampleAt(Position As Integer, Sample As Single)

        'normalize position
        If Position < 0 Then Position = miSize + Position Mod miSize '-1 = last sample, as when reading
        ' Infinities are clamped to plus or minus 1 and NaN becomes 0; finite values beyond that
        ' range are stored unchanged.
        If Sample = Double.PositiveInfinity Then Sample = 1
        If Sample = Double.NegativeInfinity Then Sample = -1
        If Single.IsNaN(Sample) Then Sample = 0

        msSamples(Position Mod miSize) = Sample

    End Sub

    Public Overloads Function GetIcon(Width As Integer, Height As Integer, BackgroundColor As Color, ForeGroundBrush As Brush, Transparent As Boolean) As Bitmap
        Return GetIcon(Width, Height, BackgroundColor, Nothing, Nothing, ForeGroundBrush, Transparent)
    End Function

    Public Overloads Function GetIcon(Width As Integer, Height As Integer, ForeGroundBrush As Brush) As Bitmap Implements IGroupItem.GetIcon
        Return GetIcon(Width, Height, Color.Gray, ForeGroundBrush, True)
    End Function

    Public Overloads Function GetIcon(Width As Integer, Height As Integer, BackgroundColor As Color, Font As Font, TextColor As Color, ForeGroundBrush As Brush, Transparent As Boolean) As Bitmap

        ' When Transparent is set, every pixel matching BackgroundColor becomes transparent,
        ' including waveform pixels of that exact colour.
        Dim bmp As Bitmap = New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(bmp)

        g.Clear(BackgroundColor)

        drawInto(g, New Rectangle(0, 0, Width, Height), Font, TextColor, ForeGroundBrush)

        If (Transparent) Then
            bmp.MakeTransparent(BackgroundColor) 'make background transparent
        End If

        'clean up and return
        g.Dispose()
        Return bmp

    End Function

    Public Sub drawInto(g As Graphics, bounds As Rectangle, Font As Font, TextColor As Color, ForeGroundBrush As Brush)
        Dim left As Integer = bounds.Left
        Dim top As Integer = bounds.Top
        Dim w As Integer = bounds.Width
        Dim h As Integer = bounds.Height
        ' Amplitude 1 reaches half the height: with h = 32, fV = 0.5 gives iHeight 8, drawn from y
        ' 8 down to the centre line at 16; negative values draw downward from 16.
        Dim half As Integer = h \ 2

        For X As Integer = 0 To w - 1
            Dim fV As Single = Me.SampleAt(CSng(X / w))
            Dim iValueTop As Integer = half
            Dim iHeight As Integer = Math.Abs(fV) * h / 2
            Dim iLineWidth As Integer = 1

            If (fV > 0) Then
                iValueTop -= iHeight
            ElseIf (fV = 0) Then
                ' A zero sample would produce an empty bar, so a 2-by-1 dot marks it on the centre
                ' line.
                iHeight = 1
                iLineWidth = 2
            End If

            g.FillRectangle(ForeGroundBrush, left + X, top + iValueTop, iLineWidth, iHeight)
        Next

        'fill zero-line
        g.FillRectangle(ForeGroundBrush, left, top + half, w, 1)

        'display text if available
        If (Font IsNot Nothing) Then
            Dim Brush As New SolidBrush(TextColor)
            ' The name is drawn on one line inset by 2 pixels and cut off with an ellipsis if too
            ' long.
            Dim rect As New Rectangle(left + 2, top + 2, bounds.Width - 3, bounds.Height - 3)
            Dim stringformat As StringFormat = New StringFormat(StringFormatFlags.NoWrap)
            stringformat.Trimming = StringTrimming.EllipsisCharacter

            g.DrawString(Name, Font, Brush, rect, stringformat)
            Brush.Dispose()
            stringformat.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Subclasses call this rather than DoCalculation so that CalculationComplete follows each
    ''' calculation.
    ''' </summary>
    Protected Sub [calculate]()
        'Calculate
        mfDoCalc.Invoke()
    End Sub

    Public Function SaveTo(parentnode As Xml.XmlNode) As Xml.XmlNode
        Dim thisNode As Xml.XmlElement
        ' A document parent creates the element itself; any other node uses its owner document.
        If TypeOf parentnode Is Xml.XmlDocument Then
            thisNode = DirectCast(parentnode, Xml.XmlDocument).CreateElement("wave")
        Else
            thisNode = parentnode.OwnerDocument.CreateElement("wave")
        End If

        ' These base attributes are written before the subclass data and are what LoadWave and the
        ' XML constructor read back.
        thisNode.SetAttribute("class", Me.GetType.FullName)
        thisNode.SetAttribute("guid", mGuid.ToString)
        thisNode.SetAttribute("size", miSize.ToString)
        AppendToXML(thisNode)
        parentnode.AppendChild(thisNode)

        Return thisNode
    End Function

    Private Sub doCalc()
        DoCalculation()
        RaiseEvent CalculationComplete(Me, System.EventArgs.Empty)
    End Sub

    Public Sub Save()
        Dim xml As New Xml.XmlDocument
        SaveTo(xml)
        ' The file is named after the GUID, which is how Reset locates it later.
        xml.Save(Library.WaveFormPath & mGuid.ToString & ".xml")
    End Sub

    Public Sub Reset()
        ' Only waves in the library are reverted; LoadFromXML reloads the saved state into this
        ' same object, and the base constructor's guid and size reading is not repeated.
        If Library.GetLib().Contains(Me) Then
            Dim xml As New Xml.XmlDocument
            xml.Load(Library.WaveFormPath & mGuid.ToString & ".xml")
            LoadFromXML(xml.FirstChild)

            ' Raised so listeners redraw after the reload, even though no calculation ran.
            RaiseEvent CalculationComplete(Me, EventArgs.Empty)
        End If
    End Sub

    Public Overrides Function Equals(o As Object) As Boolean
        Dim other As WaveAbstract = TryCast(o, WaveAbstract)

        If (other Is Nothing) Then
            Return False
        Else
            ' Identity depends only on the GUID, so clones keep equality only if they share it.
            Return (Me.GUID = other.GUID)
        End If
    End Function

    Private Delegate Sub doCalcDelegate()

    ''' <summary>
    ''' Changing the GUID changes equality and the file name used by Save and Reset.
    ''' </summary>
    Protected Friend Sub OverrideGUID(newGUID As Guid)
        mGuid = newGUID
    End Sub

    Protected Friend Sub RaiseNameChangedEvent()
        RaiseEvent ItemChanged(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Lets subclasses notify listeners of new samples without going through calculate.
    ''' </summary>
    Protected Friend Sub RaiseCalculationCompleteEvent()
        RaiseEvent CalculationComplete(Me, System.EventArgs.Empty)
    End Sub

End Class
