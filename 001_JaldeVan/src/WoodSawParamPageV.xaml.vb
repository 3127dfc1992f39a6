Partial Public Class WoodSawParamPageV
	Inherits System.Windows.Controls.UserControl
	''' <summary>
	''' Page showing the tool's parameters, beside the DrawTxBx TextBlock.
	''' </summary>
	Public Sub New()

		' Cette chaîne d'appel est requise par le concepteur.
		InitializeComponent()

		' Ajoutez une initialisation quelconque après l'appel de la fonction InitializeComponent().

	End Sub

End Class
