/*
 * Converts objects to and from JSON text with DataContractJsonSerializer; the type argument picks
 * the contract, so both directions must use the same T.
 */
using System;
using System.IO;
using System.Runtime.Serialization.Json;
using System.Text;

namespace Galtarix.Reporting.Integration
{
    public static class SerializationUtils
    {
        public static string SerializeObject<T>( T objectToSerialize )
        {
            using ( var stream = new MemoryStream() )
            {
                var serializer = new DataContractJsonSerializer( typeof( T ) );
                serializer.WriteObject( stream, objectToSerialize );
                // The stream is rewound after writing; otherwise the reader would start at the end
                // and return an empty string.
                stream.Seek( 0, SeekOrigin.Begin );
                using (var reader = new StreamReader( stream ) )
                {
                    return reader.ReadToEnd();
                }
            }
        }

        public static T DeserializeObject< T >( String stringRepresentation )
        {
            // Null, empty and the text Not set all mean no value and yield default(T), for example
            // null for a class or 0 for int.
            if( !CanDeserialize( stringRepresentation ) )
            {
                return default(T);
            }

            using ( Stream stream = new MemoryStream() )
            {
                var data = Encoding.UTF8.GetBytes( stringRepresentation );
                stream.Write( data, 0, data.Length );
                stream.Position = 0;
                var deserializer = new DataContractJsonSerializer( typeof( T ) );
                return (T)deserializer.ReadObject( stream );
            }
        }

        public static bool CanDeserialize( String stringRepresentation )
        {
            return !( String.IsNullOrEmpty( stringRepresentation ) || ( stringRepresentation == "Not set" ) );
        }
    }
}
