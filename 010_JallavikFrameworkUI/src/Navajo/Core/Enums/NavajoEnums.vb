Namespace Navajo.Core.Enums

    ''' <summary>
    ''' Which tags a tag writes: the start tag, the end tag, both, or none of its own (an empty
    ''' element such as img). Start and End are flags, StartEnd holds both.
    ''' </summary>
    <Flags()>
    Public Enum enClosingTag As Byte
        Empty = 0
        Start = 1
        [End] = 2
        StartEnd = 3
    End Enum

    ''' <summary>
    ''' How a tag renders: UnSet takes the parent's mode (Lazy at the root), Lazy renders once and
    ''' keeps the HTML, Dynamic renders on every request.
    ''' </summary>
    Public Enum enTagRenderMode As Byte
        UnSet = 0
        Lazy = 1
        Dynamic = 2
    End Enum

    ''' <summary>
    ''' The elements of a table; the tag name is the member's name in lower case.
    ''' </summary>
    Public Enum enTElement As Byte
        Table = 0
        THead = 1
        TBody = 2
        TR = 3
    End Enum

    ''' <summary>
    ''' The type attribute of a button element; the attribute's value is the member's name.
    ''' </summary>
    Public Enum enButtonType As Byte
        button = 0
        submit = 1
        reset = 2
    End Enum

    ''' <summary>
    ''' What a link element (tagLink) links to: its rel attribute.
    ''' </summary>
    Public Enum enLinkRel As Byte
        Stylesheet
    End Enum

    ''' <summary>
    ''' How appended text is written: Clean is written as it is (markup), Dirty is encoded as HTML
    ''' text and its line breaks are written as &lt;br&gt;.
    ''' </summary>
    Public Enum enStringContent
        Clean
        Dirty
    End Enum

    ''' <summary>
    ''' The text styles of tagF (the element it writes, or the style it sets).
    ''' </summary>
    Public Enum enFStyle
        Emphasize
        Strong
        Code
        Deleted
        Inserted
        Marked
        Quoted
        Small
        Italic
        WeightNormal
        StyleNormal
        ' ADR's summary pages: bold text (b), and an empty value (a span of the class the caller gives)
        Bold
        Null
    End Enum

End Namespace
