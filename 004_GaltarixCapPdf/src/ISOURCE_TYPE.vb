''' <summary>
''' Kind of an index-value source. The values are those of the PDF front's md_ISOURCE_TYPE, which the
''' form casts to and from.
''' </summary>
Public Enum ISOURCE_TYPE
    SOURCE_TEXTCONSTANT = 0
    SOURCE_INDEXFIELD = 1
    SOURCE_BATCHFIELD = 2
End Enum
