Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Enum TTSessionType
    QuestionList
    Unknown
    Manual
    DraleZa
    TPAW
    RCAW
    LorvoniaKey
    TestingPoint
    HighStakes
End Enum
