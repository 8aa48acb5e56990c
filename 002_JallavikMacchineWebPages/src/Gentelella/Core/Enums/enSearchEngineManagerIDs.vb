' Byte-sized identifiers numbered from zero in declaration order, so count is 0 and result is 8.
Namespace Gentelella.Core.Enums
Public Enum enSearchEngineManagerIDs As Byte
    count = 0
    count_small
    tabs
    pages_top
    pages_bottom
    indicate
    banner
    tabs_content
    result
End Enum
End Namespace
