/*
 * Encrypts and decrypts raw memory buffers with a 64-bit block cipher that runs 32 rounds under a
 * key of four uints, chaining blocks in CBC mode. XteaCbcEncr and XteaCbcDecr walk the buffer two
 * uints at a time and call encipher or decipher for each block. The chain value starts as zeros in
 * both methods, so the pair round-trips.
 */
namespace Galtarix.Reporting.Integration
{
    internal class Crypt
    {
        unsafe internal void XteaCbcEncr( void* pin, void* pout, int len, void* pkey )
        {
            // Only whole 8-byte blocks are processed: a len of 20 gives 2 blocks and leaves the
            // last 4 bytes of pout untouched. pin and pout must cover that many bytes, and pkey
            // must point to four uints.
            int n = len / 8; // block count
            uint* iin = (uint*)pin;
            uint* iout = (uint*)pout;

            uint[] tmpin = new uint[ 2 ];
            uint[] tmpout = new uint[ 2 ];

            // The fixed statements pin the scratch arrays, so encipher can use them through
            // pointers while the loop writes them as arrays.
            fixed ( uint* pvin = &tmpin[ 0 ])
            fixed ( uint* pvout = &tmpout[ 0 ] )
            while ( n-- > 0 )
            {
                // tmpout still holds the previous ciphertext block, which is zero for the first
                // block, so each plaintext block is XORed with the ciphertext before it.
                tmpin[0] = *iin++ ^ tmpout[0];
                tmpin[1] = *iin++ ^ tmpout[1];
                encipher( pvin, pvout, (uint*)pkey );
                *iout++ = tmpout[0];
                *iout++ = tmpout[1];
            }
        }

        unsafe internal void XteaCbcDecr( void* pin, void* pout, int len, void* pkey )
        {
            int n = len / 8; // block count
            uint* inptr = (uint*)pin;
            uint* outptr = (uint*)pout;

            uint[] tmpin = new uint[2];
            uint[] tmpout = new uint[2];
            uint[] xor = new uint[2];

            fixed ( uint* pvin = &tmpin[0] )
            fixed ( uint* pvout = &tmpout[0] )
            while ( n-- > 0 )
            {
                tmpout[ 0 ] = *inptr++;
                tmpout[ 1 ] = *inptr++;
                decipher( pvout, pvin, (uint*)pkey );
                *outptr++ = tmpin[ 0 ] ^ xor[ 0 ];
                *outptr++ = tmpin[ 1 ] ^ xor[ 1 ];
                // The current ciphertext is saved only after the output is written, so the next
                // block is XORed with this one.
                xor[ 0 ] = tmpout[ 0 ];
                xor[ 1 ] = tmpout[ 1 ];
            }
        }

        unsafe private static void encipher( uint* v, uint* w, uint* k )
        {
            unchecked
            {
                uint y = v[ 0 ];
                uint z = v[ 1 ];
                uint sum = 0;
                uint delta = 0x9E3779B9;
                uint n = 32;

                while ( n-- > 0 )
                {
                    y += ( ( z << 4 ^ z >> 5 ) + z ) ^ ( sum + k[ sum & 3 ] );
                    sum += delta;
                    z += ( ( y << 4 ^ y >> 5 ) + y ) ^ ( sum + k[ ( sum >> 11 ) & 3 ] );
                }

                w[ 0 ] = y;
                w[ 1 ] = z;
            }
        }

        unsafe private static void decipher( uint* v, uint* w, uint* k )
        {
            unchecked
            {
                uint y = v[ 0 ];
                uint z = v[ 1 ];
                uint sum = 0xC6EF3720;
                uint delta = 0x9E3779B9;
                uint n = 32;

                while ( n-- > 0 )
                {
                    // Runs encipher's two half-steps backwards in reverse order, stepping sum down
                    // by delta each round.
                    z -= ( ( y << 4 ^ y >> 5 ) + y ) ^ ( sum + k[ ( sum >> 11 ) & 3 ] );
                    sum -= delta;
                    y -= ( ( z << 4 ^ z >> 5 ) + z ) ^ ( sum + k[ sum & 3 ] );
                }

                w[ 0 ] = y;
                w[ 1 ] = z;
            }
        }
    }
}
