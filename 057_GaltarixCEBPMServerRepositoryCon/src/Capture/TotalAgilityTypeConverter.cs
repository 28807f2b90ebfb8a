/*
 * Maps values between the repository interface model and the Agility SDK capture model. Document
 * type identities go in both directions; runtime fields with their table cells, and document
 * system properties, go toward the SDK; table cell validation results come back from it. Ids sent
 * to the SDK are rewritten as uppercase 32-digit GUID strings, while ids coming back are passed on
 * unchanged. The class holds no state, and each method builds new objects from its argument.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.Capture;
using IDocumentProperties = Galtarix.TransConf.Repository.Interface.Capture.IDocumentProperties;

namespace Galtarix.CEBPM.Server.Repository.Connector.Capture
{
    static class TotalAgilityTypeConverter
    {
        /// <summary>
        /// Parses the id as a GUID and prints it in "N" form, 32 hex digits without braces or
        /// hyphens, then uppercases it. For example, "0f8fad5b-d9cb-469f-a165-70867728950e" becomes
        /// "0F8FAD5BD9CB469FA16570867728950E". A null or non-GUID string throws from the Guid
        /// constructor.
        /// </summary>
        public static string GetTotalAgilityFormattedGuid(string documentTypeId)
        {
            return new Guid(documentTypeId).ToString("N").ToUpper();
        }

        /// <summary>
        /// The decimal version is cast to double, so 1.5 stays 1.5, but a value with more
        /// significant digits than a double holds is rounded.
        /// </summary>
        public static Agility.Sdk.Model.Capture.DocumentTypeIdentity ConvertToTotalAgilityDocumentType(DocumentTypeIdentity documentTypeIdentity)
        {
            return new Agility.Sdk.Model.Capture.DocumentTypeIdentity
                                                    {
                                                        Name = documentTypeIdentity.Name,
                                                        Id = GetTotalAgilityFormattedGuid(documentTypeIdentity.Id),
                                                        Version = (double)documentTypeIdentity.Version
                                                    };
        }

        /// <summary>
        /// The id is not reformatted here. The double version is cast back to decimal, which throws
        /// OverflowException for NaN, infinity or values outside the decimal range.
        /// </summary>
        public static DocumentTypeIdentity ConvertFromTotalAgilityDocumentType(Agility.Sdk.Model.Capture.DocumentTypeIdentity documentTypeIdentity)
        {
            return new DocumentTypeIdentity(documentTypeIdentity.Id, documentTypeIdentity.Name, (decimal)documentTypeIdentity.Version);
        }

        /// <summary>
        /// Table cells are converted only when present, so a null TableCells stays null rather than
        /// becoming an empty collection. Confidence data goes into a nested system properties
        /// object.
        /// </summary>
        public static Agility.Sdk.Model.Capture.RuntimeField2 ConvertToTotalAgilityRuntimeField(IRuntimeFieldValue runtimeField)
        {
            return new Agility.Sdk.Model.Capture.RuntimeField2
                                                {
                                                    Id = GetTotalAgilityFormattedGuid(runtimeField.Id),
                                                    Name = runtimeField.Name,
                                                    Value = runtimeField.Value,
                                                    TableCells = runtimeField.TableCells != null ? GetTaTableCells(runtimeField.TableCells) : null,
                                                    SystemProperties = new Agility.Sdk.Model.Capture.FieldSystemProperties
                                                                       {
                                                                           ExtractionConfident = runtimeField.ExtractionConfident,
                                                                           Confidence = runtimeField.Confidence
                                                                       },
                                                };
        }

        /// <summary>
        /// Each cell's Text becomes the SDK cell's Value. The Select is enumerated once by
        /// AddRange, which keeps the input order.
        /// </summary>
        private static Agility.Sdk.Model.Capture.RuntimeTableCell2Collection GetTaTableCells(IEnumerable<ITableCell> tableCells)
        {
            var cells = new Agility.Sdk.Model.Capture.RuntimeTableCell2Collection();
            cells.AddRange(tableCells.Select((tableCell) => new Agility.Sdk.Model.Capture.RuntimeTableCell2
                                                            {
                                                                ColumnId = tableCell.ColumnId,
                                                                ColumnName = tableCell.ColumnName,
                                                                Row = tableCell.Row,
                                                                Value = tableCell.Text
                                                            }));
            return cells;
        }

        public static Agility.Sdk.Model.Capture.DocumentSystemProperties ConvertToTotalAgilityDocumentProperties(IDocumentProperties documentProperties)
        {
            if (documentProperties == null)
            {
                return null;
            }

            var docProps = new Agility.Sdk.Model.Capture.DocumentSystemProperties
            {
                Valid = documentProperties.IsValid,
                ClassificationConfident = documentProperties.ClassificationConfident,
                NoOfPages = documentProperties.NoOfPages
            };

            return docProps;
        }

        /// <summary>
        /// Each SDK result is wrapped rather than copied, and the list is built anew on every call.
        /// A null collection makes Select throw ArgumentNullException.
        /// </summary>
        public static IList<ICellValidationResult> ConvertFromTotalAgilityTableCellValidationResults(Agility.Sdk.Model.Capture.Validation.TableCellValidationResultCollection cellValidationResults)
        {
            return cellValidationResults.Select(ConvertFromTotalAgilityTableCellValidationResult).ToList();
        }

        public static ICellValidationResult ConvertFromTotalAgilityTableCellValidationResult(Agility.Sdk.Model.Capture.Validation.TableCellValidationResult cellValidationResult)
        {
            return new CellValidationResult(cellValidationResult);
        }
    }
}
