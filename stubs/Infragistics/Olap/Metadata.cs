// Stand-in: replaces the OLAP metadata types of the outside library behind the namespaces
// Infragistics.Olap.Core and Infragistics.Olap.Core.Data (catalogs, cubes, measures, dimensions,
// hierarchies and a cube's metadata tree). A caller builds them as the model its MdxDataSource
// serves. Written from the pivot grid part's calls only.
using System;
using System.Collections.ObjectModel;

namespace Infragistics.Olap.Core
{
	/// <summary>An element of a cube's metadata.</summary>
	public interface ICoreOlapElement
	{
		string Caption { get; }
	}

	/// <summary>A cell of a result table: its value and the value's type.</summary>
	public class TableViewResultCell
	{
		public TableViewResultCell(object value)
		{
			this.Value = value;
		}

		public object Value { get; private set; }

		public Type DataType
		{
			get { return this.Value != null ? this.Value.GetType() : typeof(object); }
		}
	}

	/// <summary>A header of a result table: the axis it stands on and whether it can expand.</summary>
	public class TableViewHeaderCell
	{
		public TableViewHeaderCell(string axisName, bool isExpandable)
		{
			this.AxisName = axisName;
			this.IsExpandable = isExpandable;
		}

		public string AxisName { get; private set; }
		public bool IsExpandable { get; private set; }
	}

	public static class Utilities
	{
		public static bool IsNumericType(Type type)
		{
			switch (Type.GetTypeCode(type))
			{
				case TypeCode.Byte:
				case TypeCode.SByte:
				case TypeCode.Int16:
				case TypeCode.UInt16:
				case TypeCode.Int32:
				case TypeCode.UInt32:
				case TypeCode.Int64:
				case TypeCode.UInt64:
				case TypeCode.Single:
				case TypeCode.Double:
				case TypeCode.Decimal:
					return true;
				default:
					return false;
			}
		}
	}
}

namespace Infragistics.Olap.Core.Data
{
	public enum MetadataTreeItemType
	{
		Cube,
		Folder,
		Measure,
		Dimension,
		Hierarchy,
		Level,
		Member,
		KpiValue,
		KpiGoal,
		KpiStatus,
		KpiTrend,
		KpiWeight,
		KpiCurrentTimeMember,
		KpiParentKpiId,
	}

	/// <summary>An item of a cube's metadata tree: its type, caption, element and children.</summary>
	public class MetadataTreeItem
	{
		public MetadataTreeItem(MetadataTreeItemType type, string caption, ICoreOlapElement item, params MetadataTreeItem[] children)
		{
			this.Type = type;
			this.Caption = caption;
			this.Item = item;
			this.Children = children ?? new MetadataTreeItem[0];
		}

		public MetadataTreeItemType Type { get; private set; }
		public string Caption { get; private set; }
		public ICoreOlapElement Item { get; private set; }
		public MetadataTreeItem[] Children { get; private set; }
	}

	/// <summary>A catalog (database) of an OLAP server and, as the model, its cubes.</summary>
	public class Catalog
	{
		public Catalog(string name, string caption, params Cube[] cubes)
		{
			this.Name = name;
			this.Caption = caption;
			this.Cubes = new CubesCollection();
			foreach (Cube cube in cubes)
				this.Cubes.Add(cube);
		}

		public string Name { get; private set; }
		public string Caption { get; private set; }

		/// <summary>The catalog's cubes on the server; a change here is seen by the next request.</summary>
		public CubesCollection Cubes { get; private set; }
	}

	/// <summary>A cube and, as the model, the items of its metadata tree.</summary>
	public class Cube : ICoreOlapElement
	{
		public Cube(string name, string caption, params MetadataTreeItem[] metadata)
		{
			this.Name = name;
			this.Caption = caption;
			this.MetadataTree = new MetadataTreeItem(MetadataTreeItemType.Cube, caption, this, metadata);
		}

		public string Name { get; private set; }
		public string Caption { get; private set; }
		internal MetadataTreeItem MetadataTree { get; private set; }
	}

	public class Measure : ICoreOlapElement
	{
		public Measure(string caption)
		{
			this.Caption = caption;
		}

		public string Caption { get; private set; }
	}

	public class Dimension : ICoreOlapElement
	{
		public Dimension(string caption)
		{
			this.Caption = caption;
		}

		public string Caption { get; private set; }
	}

	public class Hierarchy : ICoreOlapElement
	{
		public Hierarchy(string caption)
		{
			this.Caption = caption;
		}

		public string Caption { get; private set; }
	}

	/// <summary>The data source's state that its consumers read: the current cube's metadata tree.</summary>
	public class DataSourceInternal
	{
		public MetadataTreeItem MetadataTree { get; internal set; }
	}

	public class CatalogsCollection : Collection<Catalog>
	{
	}

	public class CubesCollection : Collection<Cube>
	{
	}
}
