Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Enum NumericResponseValueType
    None
    CorrectOnly
    RangeOnly
    CorrectAndRange
End Enum
