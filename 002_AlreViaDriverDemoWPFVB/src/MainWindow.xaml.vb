Imports AlreVia.Driver
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Interaction logic for MainWindow.xaml
''' </summary>
Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' Created once in Window_Loaded without a device number; Button1_Click assigns the number
    ''' before each boot.
    ''' </summary>
    Private AlreViaSystem1 As AlreViaSystem

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()


        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf ein.

    End Sub

    Friend WithEvents DeviceComboBox1 As AlreVia.ADtools.DeviceComboBox



    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Try

            'host a windows device control

            Dim Host As New System.Windows.Forms.Integration.WindowsFormsHost()
            DeviceComboBox1 = New AlreVia.ADtools.DeviceComboBox()
            Host.Child = DeviceComboBox1
            ' The host goes into the Grid instead of the Windows Forms control itself, because WPF
            ' panels only accept WPF elements.
            AlreViaDeviceComboBox.Children.Add(Host)
            'you cant add two child controls to the same grid

            AlreViaSystem1 = New AlreViaSystem() 'without Device number

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button1.Click
        Try

            ' The device number is read at click time, so each boot targets the device selected in
            ' the box at that moment.
            AlreViaSystem1.DeviceNumber = DeviceComboBox1.DeviceNumber
            AlreViaSystem1.Boot(ProcessorType.T11)

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button2.Click

        'here add your device number:

        Dim AlreViaTest As New AlreVia.Driver.AlreViaSystem(1)

        Try
            AlreViaTest.Boot(ProcessorType.T11)

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
