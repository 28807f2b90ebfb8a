/*
 * Wraps a TableCellValidationResult from the Agility SDK behind the ICellValidationResult
 * interface, so callers read cell-level validation outcomes without depending on the SDK type.
 * Every property reads through to the wrapped object on each access, so later changes to that
 * object show up here.
 */
using System;
using Agility.Sdk.Model.Capture.Validation;
using Galtarix.TransConf.Repository.Interface.Capture;

namespace Galtarix.CEBPM.Server.Repository.Connector.Capture
{
    public class CellValidationResult : ICellValidationResult
    {
        private readonly TableCellValidationResult _injectedTableCellValidationResult;

        /// <summary>
        /// No null check is made here, so a null argument is stored and fails only when a property
        /// is first read.
        /// </summary>
        public CellValidationResult(TableCellValidationResult injectedInjectedTableCellValidationResult)
        {
            _injectedTableCellValidationResult = injectedInjectedTableCellValidationResult;
        }

        public string ErrorMessage
        {
            get { return _injectedTableCellValidationResult.ErrorMessage; }
        }

        public string FormattedValue
        {
            get { return _injectedTableCellValidationResult.FormattedValue; }
        }

        public bool IsValid
        {
            get { return _injectedTableCellValidationResult.IsValid; }
        }

        public Int32 Row
        {
            get { return _injectedTableCellValidationResult.Row; }
        }

        public String ColumnId
        {
            get { return _injectedTableCellValidationResult.ColumnId; }
        }

        public String ColumnName
        {
            get { return _injectedTableCellValidationResult.ColumnName; }
        }
    }
}
