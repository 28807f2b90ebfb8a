/*
 * A concrete date_dim dimension; all of its mapping, keys and SQL come from DateDimBase.
 */
namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
	using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
	
   
    internal class DateDim : DateDimBase 
    {

        public DateDim() : base()
        {
          
        }

      
    }
}
