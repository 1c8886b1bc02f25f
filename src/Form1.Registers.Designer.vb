Partial Class Form1
    Inherits System.Windows.Forms.Form

    Private WithEvents Port_open As System.Windows.Forms.Button
    Private SerialPort1 As System.IO.Ports.SerialPort
    Private WithEvents Port_close As System.Windows.Forms.Button
    Private label_Valeur1 As System.Windows.Forms.Label
    Private label_Valeur2 As System.Windows.Forms.Label
    Private WithEvents Port_read As System.Windows.Forms.Button
    Private WithEvents Port_write As System.Windows.Forms.Button
    Private WithEvents ts_input As System.Windows.Forms.TrackBar
    Private WithEvents list_input As System.Windows.Forms.ListView
    Private WithEvents port_COM As System.Windows.Forms.ComboBox
    Private WithEvents Port_refresh As System.Windows.Forms.Button
    Private WithEvents list_holding_write As System.Windows.Forms.ListView
    Private WithEvents list_holding_read As System.Windows.Forms.ListView
    Private WithEvents Port_read_input As System.Windows.Forms.Button
End Class
