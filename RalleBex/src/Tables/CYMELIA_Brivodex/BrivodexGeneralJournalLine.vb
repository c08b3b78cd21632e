' Gives the inherited general journal line type three fixed names through its base constructor.
Namespace Tables.CYMELIA_Brivodex
Public Class BrivodexGeneralJournalLine
	Inherits RalleBex.Tables.CYMELIA.GeneralJournalLine

	Public Sub New()
		MyBase.New("MYOB.GeneralJournalLines", "GeneralJournalLineID", "Myob.Import_General_Journals")
	End Sub
End Class
End Namespace
