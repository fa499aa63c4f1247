Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Enum TTParticipantDisplay
    NAME
    DEVICE_ID
    USER_ID
End Enum
