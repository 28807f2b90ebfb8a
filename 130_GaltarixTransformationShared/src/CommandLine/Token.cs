/*
 * Holds one parsed command-line element: either a named option with an optional value, or a
 * positional value with its position. Equality and hashing use its content rather than its
 * reference.
 */
using System;

namespace Galtarix.Transformation.Shared.CommandLine
{
    public class Token
    {
        public Token( string name )
               : this( name, string.Empty )
        {
        }

        /// <summary>
        /// Options get int.MaxValue as their index instead of a position.
        /// </summary>
        public Token( string name,
                      string value )
               : this( name, value, int.MaxValue, TokenType.Option )
        {
        }

        /// <summary>
        /// Positional values carry an empty name and the index the caller supplies.
        /// </summary>
        public Token( string value,
                      int index )
               : this( string.Empty, value, index, TokenType.Value )
        {
        }

        private Token( string name,
                       string value,
                       int index,
                       TokenType type )
        {
            Name = name;
            Value = value;
            Index = index;
            Type = type;
        }

        public string Name { get; private set; }
        public string Value { get; private set; }
        public TokenType Type { get; set; }
        public int Index { get; set; }

        public override bool Equals( object obj )
        {
            return Equals( obj as Token );
        }

        /// <summary>
        /// Compares name and value ordinally, plus type and index, so a null or non-Token argument
        /// from the override yields false.
        /// </summary>
        protected bool Equals( Token other )
        {
            if ( ReferenceEquals( other, null ) )
            {
                return false;
            }

            return string.Equals( Name, other.Name )
                   && string.Equals( Value, other.Value )
                   && Type == other.Type
                   && Index == other.Index;
        }

        /// <summary>
        /// Mixes the same four fields as Equals with multiply-by-397 and XOR, unchecked so overflow
        /// wraps. Changing Type or Index while a token is a hash key makes it unfindable.
        /// </summary>
        public override int GetHashCode()
        {
            unchecked
            {
                int hashCode = ( Name != null
                                     ? Name.GetHashCode()
                                     : 0 );
                hashCode = ( hashCode * 397 ) ^ ( Value != null
                                                      ? Value.GetHashCode()
                                                      : 0 );
                hashCode = ( hashCode * 397 ) ^ ( int )Type;
                hashCode = ( hashCode * 397 ) ^ Index;
                return hashCode;
            }
        }

        /// <summary>
        /// For example, name "out" with value "a.txt" prints out=a.txt, while a null or empty value
        /// prints only the name.
        /// </summary>
        public override string ToString()
        {
            return string.IsNullOrEmpty( Value )
                       ? Name
                       : string.Format( "{0}={1}", Name, Value );
        }
    }
}
