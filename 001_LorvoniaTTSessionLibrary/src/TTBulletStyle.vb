Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Enum TTBulletStyle
    NUMERIC
    NUMERIC_ZERO
    ALPHA_UPPER
    ALPHA_LOWER
    ROMAN_UPPER
    ROMAN_LOWER
End Enum
