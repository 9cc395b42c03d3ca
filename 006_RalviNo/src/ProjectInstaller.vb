Imports System.ComponentModel
Imports System.Configuration.Install

Public Class ProjectInstaller

    ''' <summary>
    ''' Without InitializeComponent the Installers collection stays empty, so installing registers
    ''' no service.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

End Class
