''' <summary>How MyListView reads its rows (its pType): Prefix rows are ListViewItemStructs with colours.</summary>
Public Enum WhatToSearchAfter
    Prefix = 1
End Enum
