/*
 * Builds a single textual filter condition over the Document table's Filename column from a filter
 * type, an operator and the property that matches that type. The constructor fixes the type and
 * defaults the operator to Equals. Callers then set Operator and the matching value property
 * before calling GetFilterExpression. GetFilterExpression joins the column name with the clause
 * from GetOperatorExpression, which escapes the operand according to the operator.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Galtarix.Transformation
{
    /// <summary>
    /// Use this class to build a simple filter for the documentsubset.
    /// </summary>
    public class DocumentFilter
    {
        public enum eType
        {
            Classname,
            Key,
            Value,
            KeyValuePair,
            Filename
        }
        public enum eOperator
        {
            Equals,
            Contains,
            StartsWith,
            EndsWith
        }

        private eType m_FilterType;
        private string m_Classname;
        private string m_Key;
        private string m_Value;
        private string m_Filename;
        private eOperator m_Operator;

        public DocumentFilter( DocumentFilter.eType FilterType )
        {
            m_FilterType = FilterType;
            m_Operator = eOperator.Equals;
        }

        public string Classname
        {
            get { return m_Classname; }
            set { m_Classname = value;; }
        }
        public eOperator Operator
        {
            get { return m_Operator; }
            set { m_Operator = value; }
        }

        public string Key
        {
            get { return m_Key; }
            set { m_Key = value; }
        }
        public string Value
        {
            get { return m_Value; }
            set { m_Value = value; }
        }
        public string Filename
        {
            get { return m_Filename; }
            set { m_Filename = value; }
        }

        /// <summary>
        /// Reads only the property that belongs to the type fixed in the constructor; for Filename,
        /// values set in Classname or Key are ignored.
        /// </summary>
        public string GetFilterExpression()
        {
            switch (m_FilterType)
            {
                case eType.Classname:
                    throw new NotImplementedException();
                case eType.Filename:
                    return Transformation.Constants.Col_Document_Filename + GetOperatorExpression(m_Filename);
                case eType.Key:
                    throw new NotImplementedException();
                case eType.Value:
                    throw new NotImplementedException();
                case eType.KeyValuePair:
                    throw new NotImplementedException();
                default:
                    // Reached only when a value outside the declared eType members has been cast
                    // into m_FilterType.
                    throw new System.ArgumentException("FilterType");
            }
        }

        /// <summary>
        /// Example: Contains with "50%_a'b" gives " LIKE '*50[%]_a''b*'", so the full expression is
        /// "Filename LIKE '*50[%]_a''b*'". Equals uses plain quote doubling instead, because there
        /// is no pattern to protect.
        /// </summary>
        private string GetOperatorExpression( string Value )
        {
            switch (m_Operator)
            { 
                case eOperator.Contains:
                    return " LIKE '*" + EscapeLikeValue(Value) + "*'";
                case eOperator.EndsWith:
                    return " LIKE '*" + EscapeLikeValue(Value) + "'";
                case eOperator.StartsWith:
                    return " LIKE '" + EscapeLikeValue(Value) + "*'";
                case eOperator.Equals:
                    return " = '" + EscapeLiteral(Value) + "'";
                default:
                    throw new System.ArgumentException("Operator");
            }
        }

        /// <summary>
        /// Doubling single quotes keeps the value from ending the quoted literal early. A null
        /// value stays null and concatenates as nothing.
        /// </summary>
        private static string EscapeLiteral( string Value )
        {
            if (Value == null)
                return null;
            return Value.Replace("'", "''");
        }

        private static string EscapeLikeValue( string Value )
        {
            if (Value == null)
                return null;

            StringBuilder builder = new StringBuilder(Value.Length);
            foreach (char c in Value)
            {
                // '*' and '%' act as wildcards in the LIKE pattern, so they and the bracket
                // characters themselves are wrapped in brackets to match literally. A quote is
                // doubled as in EscapeLiteral.
                if (c == '*' || c == '%' || c == '[' || c == ']')
                    builder.Append('[').Append(c).Append(']');
                else if (c == '\'')
                    builder.Append("''");
                else
                    builder.Append(c);
            }
            return builder.ToString();
        }
    }
}
