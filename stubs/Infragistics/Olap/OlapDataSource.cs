// Stand-in: replaces the data source base, its events and its identity of the outside library
// behind the namespace Infragistics.Olap (OlapDataSource, OlapDataSourceID, AxisType, the
// DataSourceChanging/Changed/Error events and the async completed events with their args).
// Written from the pivot grid part's calls only.
using System;
using System.ComponentModel;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap
{
	public enum AxisType { Columns, Rows }

	public enum DataSourceChangeType { Catalog, Cube }

	public class DataSourceErrorEventArgs : EventArgs
	{
		public DataSourceErrorEventArgs(Exception error) { this.Error = error; }
		public Exception Error { get; private set; }
	}

	public class DataSourceChangingEventArgs : EventArgs
	{
		public DataSourceChangingEventArgs(DataSourceChangeType changeType) { this.ChangeType = changeType; }
		public DataSourceChangeType ChangeType { get; private set; }
	}

	public class DataSourceChangedEventArgs : EventArgs
	{
		public DataSourceChangedEventArgs(DataSourceChangeType changeType) { this.ChangeType = changeType; }
		public DataSourceChangeType ChangeType { get; private set; }
	}

	public class InitializeAsyncCompletedEventArgs : AsyncCompletedEventArgs
	{
		public InitializeAsyncCompletedEventArgs(object userState) : base(null, false, userState) { }
	}

	public class GetCatalogsAsyncCompletedEventArgs : AsyncCompletedEventArgs
	{
		public GetCatalogsAsyncCompletedEventArgs(CatalogsCollection catalogs, object userState) : base(null, false, userState) { this.Catalogs = catalogs; }
		public CatalogsCollection Catalogs { get; private set; }
	}

	public class GetCubesAsyncCompletedEventArgs : AsyncCompletedEventArgs
	{
		public GetCubesAsyncCompletedEventArgs(CubesCollection cubes, object userState) : base(null, false, userState) { this.Cubes = cubes; }
		public CubesCollection Cubes { get; private set; }
	}

	public class SetCatalogAsyncCompletedEventArgs : AsyncCompletedEventArgs
	{
		public SetCatalogAsyncCompletedEventArgs(CubesCollection cubes, object userState) : base(null, false, userState) { this.Cubes = cubes; }
		/// <summary>The new catalog's cubes.</summary>
		public CubesCollection Cubes { get; private set; }
	}

	public class SetCubeAsyncCompletedEventArgs : AsyncCompletedEventArgs
	{
		public SetCubeAsyncCompletedEventArgs(object userState) : base(null, false, userState) { }
	}

	public delegate void DataSourceErrorHandler(object sender, DataSourceErrorEventArgs e);
	public delegate void DataSourceChangingHandler(object sender, DataSourceChangingEventArgs e);
	public delegate void DataSourceChangedHandler(object sender, DataSourceChangedEventArgs e);
	public delegate void InitializeAsyncCompletedHandler(object sender, InitializeAsyncCompletedEventArgs e);
	public delegate void GetCatalogsAsyncCompletedHandler(object sender, GetCatalogsAsyncCompletedEventArgs e);
	public delegate void GetCubesAsyncCompletedHandler(object sender, GetCubesAsyncCompletedEventArgs e);
	public delegate void SetCatalogAsyncCompletedHandler(object sender, SetCatalogAsyncCompletedEventArgs e);
	public delegate void SetCubeAsyncCompletedHandler(object sender, SetCubeAsyncCompletedEventArgs e);

	/// <summary>
	/// An OLAP data source: whether it is initialized, its current catalog and cube with the cube's
	/// metadata tree, and the events that report its changes and errors.
	/// </summary>
	public abstract class OlapDataSource
	{
		private readonly Guid id = Guid.NewGuid();
		private readonly DataSourceInternal dataSourceInternal = new DataSourceInternal();

		public event DataSourceErrorHandler DataSourceError;
		public event DataSourceChangingHandler DataSourceChanging;
		public event DataSourceChangedHandler DataSourceChanged;

		public bool IsInitialized { get; protected set; }
		public bool IsInitializing { get; protected set; }
		public Catalog Catalog { get; protected set; }
		public Cube Cube { get; protected set; }

		public DataSourceInternal DataSourceInternal
		{
			get { return this.dataSourceInternal; }
		}

		internal Guid Id
		{
			get { return this.id; }
		}

		/// <summary>The name of an axis in the result: MDX's axis 0 holds the columns, axis 1 the rows.</summary>
		public string AxisNameFromType(AxisType axisType)
		{
			return axisType == AxisType.Columns ? "Axis0" : "Axis1";
		}

		protected void OnDataSourceError(Exception error)
		{
			DataSourceErrorHandler handler = this.DataSourceError;
			if (handler != null)
				handler(this, new DataSourceErrorEventArgs(error));
		}

		protected void OnDataSourceChanging(DataSourceChangeType changeType)
		{
			DataSourceChangingHandler handler = this.DataSourceChanging;
			if (handler != null)
				handler(this, new DataSourceChangingEventArgs(changeType));
		}

		protected void OnDataSourceChanged(DataSourceChangeType changeType)
		{
			DataSourceChangedHandler handler = this.DataSourceChanged;
			if (handler != null)
				handler(this, new DataSourceChangedEventArgs(changeType));
		}
	}

	/// <summary>Names one data source: two IDs are equal when they name the same source.</summary>
	public sealed class OlapDataSourceID
	{
		private readonly Guid id;

		private OlapDataSourceID(Guid id)
		{
			this.id = id;
		}

		public static OlapDataSourceID Create(OlapDataSource dataSource)
		{
			return new OlapDataSourceID(dataSource.Id);
		}

		public override bool Equals(object obj)
		{
			OlapDataSourceID other = obj as OlapDataSourceID;
			return other != null && other.id == this.id;
		}

		public override int GetHashCode()
		{
			return this.id.GetHashCode();
		}

		public override string ToString()
		{
			return this.id.ToString();
		}
	}
}
