' Holds the state of one icon: its position and size, the brush it carries, whether it is pressed
' or focused, and descriptive text with a row identifier. Every property reads or writes its
' backing field directly, with no validation or change notification, so callers are responsible
' for keeping the values consistent. GetRectangle turns the current location and size into bounds
' whenever it is asked.
Namespace General
    Public Class FuncIcon
        ''' <summary>
        ''' Defaults to Size.Empty (0 by 0), so GetRectangle returns a zero-area rectangle until a
        ''' size is assigned.
        ''' </summary>
        Private SizeIcon_ As Size
        Private LocationIcon_ As Point
        ''' <summary>
        ''' Holds whatever Brush reference is assigned; this class never creates or disposes it, so
        ''' the brush's lifetime belongs to the caller.
        ''' </summary>
        Private BrushIcon_ As Brush
        Private IsMouseDown_ As Boolean
        Private FunctionName_ As String
        Private FunctionCaption_ As String
        Private FunctionDesc_ As String
        ''' <summary>
        ''' Defaults to 0 until assigned, and nothing here checks it for uniqueness.
        ''' </summary>
        Private RowID_ As Long
        Private IsFocused_ As Boolean
        Private IsLeaf_ As Boolean
        ''' <summary>
        ''' Nothing until assigned, like the other string fields, and no check ties it to IsLeaf_.
        ''' </summary>
        Private LeafNodeFunctionType_ As String
        Private HasImage_ As Boolean

        Public Property SizeIcon As Size
            Get
                Return SizeIcon_
            End Get
            Set(ByVal value As Size)
                SizeIcon_ = value
            End Set
        End Property

        Public Property LocationIcon As Point
            Get
                Return LocationIcon_
            End Get
            Set(ByVal value As Point)
                LocationIcon_ = value
            End Set
        End Property

        Public Property BrushIcon As Brush
            Get
                Return BrushIcon_
            End Get
            Set(ByVal value As Brush)
                BrushIcon_ = value
            End Set
        End Property

        Public Property IsMouseDown As Boolean
            Get
                Return IsMouseDown_
            End Get
            Set(ByVal value As Boolean)
                IsMouseDown_ = value
            End Set
        End Property

        Public Property FunctionName As String
            Get
                Return FunctionName_
            End Get
            Set(ByVal value As String)
                FunctionName_ = value
            End Set
        End Property

        Public Property FunctionCaption As String
            Get
                Return FunctionCaption_
            End Get
            Set(ByVal value As String)
                FunctionCaption_ = value
            End Set
        End Property

        Public Property FunctionDesc As String
            Get
                Return FunctionDesc_
            End Get
            Set(ByVal value As String)
                FunctionDesc_ = value
            End Set
        End Property

        Public Property RowID As Long
            Get
                Return RowID_
            End Get
            Set(ByVal value As Long)
                RowID_ = value
            End Set
        End Property

        Public Property IsFocused As Boolean
            Get
                Return IsFocused_
            End Get
            Set(ByVal value As Boolean)
                IsFocused_ = value
            End Set
        End Property

        Public Property IsLeaf As Boolean
            Get
                Return IsLeaf_
            End Get
            Set(ByVal value As Boolean)
                IsLeaf_ = value
            End Set
        End Property

        Public Property LeafNodeFunctionType As String
            Get
                Return LeafNodeFunctionType_
            End Get
            Set(ByVal value As String)
                LeafNodeFunctionType_ = value
            End Set
        End Property

        Public Property HasImage As Boolean
            Get
                Return HasImage_
            End Get
            Set(ByVal value As Boolean)
                HasImage_ = value
            End Set
        End Property

        ''' <summary>
        ''' Builds a new Rectangle from the fields on every call, so it always reflects the latest
        ''' LocationIcon and SizeIcon; for location (10, 20) and size (32, 32) it returns bounds
        ''' with Right 42 and Bottom 52.
        ''' </summary>
        Public Function GetRectangle() As Rectangle
            Dim Rectangle_ As New Rectangle(LocationIcon_, SizeIcon_)
            Return Rectangle_
        End Function
    End Class
End Namespace
