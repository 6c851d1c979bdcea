Partial Class TahsilatFrm
	Inherits System.Windows.Forms.Form

End Class
