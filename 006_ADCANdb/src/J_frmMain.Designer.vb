Option Strict Off
Option Explicit On
Partial Public Class J_frmMain
	Inherits LorviVia.J_Form
	Friend WithEvents J_lblIncludePfadMerker As LorviVia.J_Label
	Friend WithEvents J_InfoBox As LorviVia.J_InfoBox
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHEX As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDEC As System.Windows.Forms.MenuItem
	Friend WithEvents J_lblFormatmerker As LorviVia.J_Label
    Friend WithEvents mnuEinstellungen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOnlinemodus As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrennerDatei2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrennerDatei3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSetupSpeichernAls As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSetupSpeichern As System.Windows.Forms.MenuItem
	Friend WithEvents J_lblUnitID As LorviVia.J_Label
	Friend WithEvents J_lblMessageID As LorviVia.J_Label
	Friend WithEvents CanDbIdLabel As LorviVia.J_Label
    Friend WithEvents mnuCANdbLink As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrennerDatei1 As System.Windows.Forms.MenuItem
End Class
