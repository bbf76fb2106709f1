' Plain stand-in for the AppLife Update controller and status-strip display (Kjs.AppLife.Update.Controller),
' not the real library: it never looks for updates, contacts no address and never raises UpdateReady.
Imports System.ComponentModel

Namespace Global.Kjs.AppLife.Update.Controller

    Public Enum UpdateElevationType
        None
        HighestAvailable
        HighestSpecified
    End Enum

    ''' <summary>
    ''' Only stores the settings the designer gives it.
    ''' </summary>
    Public Class UpdateController
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ApplicationId As Guid
        Public Property BypassProxyOnLocal As Boolean
        Public Property ElevationType As UpdateElevationType
        Public Property PublicKeyToken As String
        Public Property UpdateLocation As String
        Public Property Version As Version
    End Class

    ''' <summary>
    ''' A status-strip label that shows the "no update" image and never finds an update.
    ''' </summary>
    Public Class StatusStripUpdateDisplay
        Inherits ToolStripStatusLabel
        Implements ISupportInitialize

        Private m_NoUpdateImageSmall As Image

        ''' <summary>Never raised: this stand-in finds no update.</summary>
        Public Event UpdateReady As EventHandler

        Public Property ApplicationName As String
        Public Property AutoStart As Boolean
        Public Property NoUpdateCustomText As String
        Public Property NoUpdateImageLarge As Image
        Public Property ReadyToApplyCustomText As String
        Public Property ReadyToApplyImageLarge As Image
        Public Property ReadyToApplyImageSmall As Image
        Public Property SummaryCustomHtml As String
        Public Property SummaryCustomText As String
        Public Property UpdateController As UpdateController

        Public Property NoUpdateImageSmall As Image
            Get
                Return m_NoUpdateImageSmall
            End Get
            Set(ByVal value As Image)
                m_NoUpdateImageSmall = value
                Image = value
            End Set
        End Property

        ''' <summary>Says that no update was found, naming the version the controller holds.</summary>
        Public Sub ShowDetailsPopup()
            MsgBox("No update was found." & vbNewLine & "Installed version: " & UpdateController.Version.ToString, MsgBoxStyle.Information, "Update")
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
