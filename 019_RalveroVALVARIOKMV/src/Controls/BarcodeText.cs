namespace Ralvero.VALVARIO.KMV.Controls
{
	/// <summary>
	/// The command barcodes printed under a machine's QR code: the barcode reader at the machine reads one
	/// of them after the machine id to start, pause, resume or end the counted work, or to reset it.
	/// Code128C carries digits only, two per symbol.
	/// </summary>
	public class BarcodeText
	{
		private const string Prefix = "9900";

		public string GetStart() => Prefix + "0001";

		public string GetExit() => Prefix + "0002";

		public string GetResetAll() => Prefix + "0003";

		public string GetPause() => Prefix + "0004";

		public string GetResume() => Prefix + "0005";
	}
}
