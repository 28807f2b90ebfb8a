/*
 * Azure Table storage entity that holds a byte array of up to 15 × 64 KB by splitting it across
 * the fifteen binary properties Data0 to Data14. The constructor checks the keys and calls
 * SetData, which fills as many leading slots as the data needs through FillDataBasket. GetData
 * joins the slots back in order and stops at the first empty one. GetBasket maps a slot number to
 * its property and allocates an array only when a size is given.
 */
namespace Galtarix.Reporting.Integration.Internal.AzureTransport {
	using System;
	using System.IO;
	using Microsoft.WindowsAzure.StorageClient;

	/// <summary>
	/// Represents Table Storage data.
	/// </summary>
	class TableStorageData : TableServiceEntity {
		#region Constants/Fields

		/// <summary>
		/// 64 KB per column matches the limit Azure Table storage sets on a single binary property.
		/// StorageSize is 15 × 65536 = 983040 bytes.
		/// </summary>
		private const int ColumnSize = 64 * 1024;
		private const int BasketsCount = 15;
		internal static readonly int StorageSize = BasketsCount * ColumnSize;

		#endregion
		#region Constructor

		/// <summary>
		/// The parameterless constructor lets the storage client create the entity when it reads
		/// rows.
		/// </summary>
		public TableStorageData() {
		}

		public TableStorageData(string partitionKey, string rowKey, byte[] data)
			: this() {
			if (string.IsNullOrEmpty(partitionKey)) {
				throw new ArgumentNullException("partitionKey");
			}

			if (string.IsNullOrEmpty(rowKey)) {
				throw new ArgumentNullException("rowKey");
			}

			PartitionKey = partitionKey;
			RowKey = rowKey;

			SetData(data);
		}

		#endregion
		#region Private Methods (5)

		/// <summary>
		/// Baskets are written raw, with no length prefix, so the result is exactly the
		/// concatenated bytes. A null slot ends the data because SetData fills slots from index 0
		/// without gaps.
		/// </summary>
		public byte[] GetData() {
			using (var ms = new MemoryStream()) {
				using (var writer = new BinaryWriter(ms)) {
					for (int i = 0; i < BasketsCount; i++) {
						var basket = GetBasket(i);
						if (basket == null) {
							break;
						}
						writer.Write(basket);
					}
				}
				return ms.ToArray();
			}
		}

		private void SetData(byte[] data) {
			// Null data leaves every slot null, and GetData then returns an empty array. An empty
			// array gives the same result, since it needs zero baskets.
			if (data == null) {
				return;
			}

			if (data.Length > StorageSize) {
				throw new ArgumentOutOfRangeException("data", "data length is not fit to available storage space.");
			}

			// Example: 150000 bytes need ceil(150000 / 65536) = 3 baskets, filled with 65536,
			// 65536 and 18928 bytes.
			var rows = Math.Ceiling(data.Length/(double)ColumnSize);
			for (var i = 0; i < rows; i++) {
				FillDataBasket(data, i);
			}
		}

		private void FillDataBasket(byte[] data, int index) {
			var offsetIn = index * ColumnSize;

			// Only the last basket can be shorter than ColumnSize, so each array is sized to the
			// bytes it actually holds.
			var bufferLength = Math.Min(ColumnSize, data.Length - offsetIn);
			var basket = GetBasket(index, bufferLength);

			Buffer.BlockCopy(data, offsetIn, basket, 0, bufferLength);
		}

		private byte[] GetBasket(int index, int bufferLength = 0) {
			// A zero bufferLength means read only, and the slot is returned as it is, possibly
			// null. A positive bufferLength allocates the slot if it is still null.
			var initializeBuffer = bufferLength > 0;
			switch (index) {
				case 0:
					if (initializeBuffer && Data0 == null) {
						Data0 = new byte[bufferLength];
					}
					return Data0;

				case 1:
					if (initializeBuffer && Data1 == null) {
						Data1 = new byte[bufferLength];
					}
					return Data1;

				case 2:
					if (initializeBuffer && Data2 == null) {
						Data2 = new byte[bufferLength];
					}
					return Data2;

				case 3:
					if (initializeBuffer && Data3 == null) {
						Data3 = new byte[bufferLength];
					}
					return Data3;

				case 4:
					if (initializeBuffer && Data4 == null) {
						Data4 = new byte[bufferLength];
					}
					return Data4;


				case 5:
					if (initializeBuffer && Data5 == null) {
						Data5 = new byte[bufferLength];
					}
					return Data5;

				case 6:
					if (initializeBuffer && Data6 == null) {
						Data6 = new byte[bufferLength];
					}
					return Data6;

				case 7:
					if (initializeBuffer && Data7 == null) {
						Data7 = new byte[bufferLength];
					}
					return Data7;

				case 8:
					if (initializeBuffer && Data8 == null) {
						Data8 = new byte[bufferLength];
					}
					return Data8;

				case 9:
					if (initializeBuffer && Data9 == null) {
						Data9 = new byte[bufferLength];
					}
					return Data9;

				case 10:
					if (initializeBuffer && Data10 == null) {
						Data10 = new byte[bufferLength];
					}
					return Data10;

				case 11:
					if (initializeBuffer && Data11 == null) {
						Data11 = new byte[bufferLength];
					}
					return Data11;

				case 12:
					if (initializeBuffer && Data12 == null) {
						Data12 = new byte[bufferLength];
					}
					return Data12;

				case 13:
					if (initializeBuffer && Data13 == null) {
						Data13 = new byte[bufferLength];
					}
					return Data13;

				case 14:
					if (initializeBuffer && Data14 == null) {
						Data14 = new byte[bufferLength];
					}
					return Data14;
				default:
					throw new ArgumentOutOfRangeException("index", "basket is not exist.");
			}
		}

		#endregion
		#region Properties (15)

		public byte[] Data0 { get; set; }

		public byte[] Data1 { get; set; }

		public byte[] Data2 { get; set; }

		public byte[] Data3 { get; set; }

		public byte[] Data4 { get; set; }

		public byte[] Data5 { get; set; }

		public byte[] Data6 { get; set; }

		public byte[] Data7 { get; set; }

		public byte[] Data8 { get; set; }

		public byte[] Data9 { get; set; }

		public byte[] Data10 { get; set; }

		public byte[] Data11 { get; set; }

		public byte[] Data12 { get; set; }

		public byte[] Data13 { get; set; }

		public byte[] Data14 { get; set; }

		#endregion
	}
}
