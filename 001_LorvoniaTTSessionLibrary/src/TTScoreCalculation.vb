Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Enum TTScoreCalculation
    SESSION
    LAST_QUESTION
End Enum
