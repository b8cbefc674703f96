#Region "IMPORTS"
Imports SURFControl.SurfSTATS.PARAM
Imports System.Math
Imports SURFControl.SURF_CONFIG
Imports System.IO.Ports
Imports System.Net.Sockets
Imports SpeedoMeter
Imports SURFControl.LCLMODE
Imports SURFControl.MODE
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic
Imports System.Deployment.Application
Imports System.Management
#End Region

Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

End Class
