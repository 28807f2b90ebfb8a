/*
 * Wraps a disposable object and releases it when the wrapper is disposed, following the standard
 * IDisposable pattern.
 */
using System.CodeDom.Compiler;
using System.Diagnostics.CodeAnalysis;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.NLP
{
	public class Extractor : IDisposable
	{
		public void asn()
		{
		}

		[HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				try
				{
				}
				finally
				{
					this._extractor.Dispose();
				}
			}
		}

		public void Dispose()
		{
			this.Dispose(true);
			// Disposal is already complete at this point, so the runtime is told not to run any
			// finalizer for this object.
			GC.SuppressFinalize(this);
		}

		private readonly IDisposable _extractor;
	}
}
