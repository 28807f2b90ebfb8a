/*
 * Exposes static entry points that take pointers to native std.wstring values for source path,
 * destination path, key and IV. Each entry point converts all four to managed strings and hands
 * them unchanged to the matching FileCryptoAPI file or text-file method. The class keeps no state,
 * and its dispose pattern only routes an explicit Dispose call to ReleaseResources.
 */
using System;
using System.Runtime.InteropServices;
using Galtarix.Transformation.Encryption;

namespace FoX;

public class ManagedCryptoAPI : IDisposable
{
	/// <summary>
	/// Private, so instances can only be created from inside this class; every public operation is
	/// static.
	/// </summary>
	private ManagedCryptoAPI()
	{
	}

	private unsafe void ReleaseResources()
	{
	}

	public static unsafe void EncryptFileToFile(std.wstring* srcFileName, std.wstring* dstFileName, std.wstring* encryptionKey, std.wstring* initializationVector)
	{
		// All four arguments are converted, in parameter order, before FileCryptoAPI is called;
		// any exception from either step propagates out of this method.
		string fileName = Module1.ToManagedString(srcFileName);
		string destinationPath = Module1.ToManagedString(dstFileName);
		string symmetricKey = Module1.ToManagedString(encryptionKey);
		string iv = Module1.ToManagedString(initializationVector);
		FileCryptoAPI.EncryptFileToFile(fileName, destinationPath, symmetricKey, iv);
	}

	public static unsafe void DecryptFileToFile(std.wstring* srcFileName, std.wstring* dstFileName, std.wstring* encryptionKey, std.wstring* initializationVector)
	{
		string fileName = Module1.ToManagedString(srcFileName);
		string destinationPath = Module1.ToManagedString(dstFileName);
		string symmetricKey = Module1.ToManagedString(encryptionKey);
		string iv = Module1.ToManagedString(initializationVector);
		FileCryptoAPI.DecryptFileToFile(fileName, destinationPath, symmetricKey, iv);
	}

	public static unsafe void EncryptTextFile(std.wstring* srcFileName, std.wstring* dstFileName, std.wstring* encryptionKey, std.wstring* initializationVector)
	{
		string fileName = Module1.ToManagedString(srcFileName);
		string destinationPath = Module1.ToManagedString(dstFileName);
		string symmetricKey = Module1.ToManagedString(encryptionKey);
		string iv = Module1.ToManagedString(initializationVector);
		FileCryptoAPI.EncryptTextFile(fileName, destinationPath, symmetricKey, iv);
	}

	public static unsafe void DecryptTextFile(std.wstring* srcFileName, std.wstring* dstFileName, std.wstring* encryptionKey, std.wstring* initializationVector)
	{
		string fileName = Module1.ToManagedString(srcFileName);
		string destinationPath = Module1.ToManagedString(dstFileName);
		string symmetricKey = Module1.ToManagedString(encryptionKey);
		string iv = Module1.ToManagedString(initializationVector);
		FileCryptoAPI.DecryptTextFile(fileName, destinationPath, symmetricKey, iv);
	}

	protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
	{
		// ReleaseResources runs only when disposing is true, as on an explicit Dispose call; the
		// class declares no finalizer that would pass false.
		if (disposing)
		{
			ReleaseResources();
		}
	}

	public void Dispose()
	{
		Dispose(disposing: true);
		// Tells the garbage collector not to run a finalizer for this object, since cleanup has
		// already been done here.
		GC.SuppressFinalize(this);
	}
}
