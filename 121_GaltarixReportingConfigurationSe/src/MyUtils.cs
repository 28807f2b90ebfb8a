/*
 * Copies the items of several non-generic lists into one new List<object>, in argument order, so
 * that items of different types can be handled as one sequence. The two overloads that take an
 * object pick fixed member lists of that object and pass them to the list overloads.
 */
using System.Collections.Generic;
using System.Collections;
using System.Windows;
using System.Linq;

namespace Galtarix.Reporting.Configuration.Server
{
	class MyUtils
	{
		public MyUtils()
		{
		}

		public static IList CombineLists(IList list1, IList list2)
		{
			List<object> list = new List<object>();
			// Wrapping in an ArrayList turns any IList into an object[] that AddRange accepts; the
			// inputs are only read, never changed.
			list.AddRange(new ArrayList(list1).ToArray());
			list.AddRange(new ArrayList(list2).ToArray());
			return list;
		}

		public static IList CombineLists(IList list1, IList list2, IList list3, IList list4)
		{
			List<object> list = new List<object>();
			list.AddRange(new ArrayList(list1).ToArray());
			list.AddRange(new ArrayList(list2).ToArray());
			list.AddRange(new ArrayList(list3).ToArray());
			list.AddRange(new ArrayList(list4).ToArray());
			return list;
		}

		public static IList CombineLists(clsGaltarixReporting GaltarixReporting)
		{
			return CombineLists(GaltarixReporting.Configurations.ToList(), GaltarixReporting.Tools.ToList());
		}

		public static IList CombineLists(clsConfiguration Configuration)
		{
			// Items come out in the order staging, warehouse, ETL, workstations; right after
			// clsConfiguration is built, that is one item of each.
			return CombineLists(Configuration.StagingDB, Configuration.WarehouseDB, Configuration.ETLSettings, Configuration.Workstations);
		}
	}
}
