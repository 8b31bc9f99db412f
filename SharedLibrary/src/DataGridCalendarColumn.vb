' Declares an empty column class that is hidden from the designer toolbox.
Imports System.ComponentModel

<ToolboxItem(False)> Public Class DataGridCalendarColumn

End Class
