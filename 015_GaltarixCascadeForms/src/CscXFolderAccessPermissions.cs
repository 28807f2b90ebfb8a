/*
 * Folder permission bits; Denied 0 grants none, AddDocument|ModifyPage gives 0x41.
 */
namespace Galtarix.Cascade.Forms {
	public enum CscXFolderAccessPermissions : int {
		Denied			= 0x00,
		AddDocument		= 0x01,
		DeleteDocument	= 0x02, 
		MoveDocument	= 0x04,
		AddFolder		= 0x08, 
		DeleteFolder	= 0x10, 
		MoveFolder		= 0x20,
		ModifyPage		= 0x40
	}
}
