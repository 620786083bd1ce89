// Stand-in: replaces the MDX data source of the outside library behind the namespace
// Infragistics.Olap.Mdx. No OLAP server can be had here: the source serves the catalogs, cubes and
// metadata trees of a model its caller builds, and completes each async call later, on the UI
// thread, as a server's answer would arrive. Written from the pivot grid part's calls only.
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Mdx
{
	public class MdxDataSource : OlapDataSource
	{
		private readonly CatalogsCollection catalogs = new CatalogsCollection();
		private readonly Queue<Action> answers = new Queue<Action>();
		private Timer answerTimer;

		/// <summary>A data source over the given catalogs, as a server would hold them.</summary>
		public MdxDataSource(params Catalog[] catalogs)
		{
			foreach (Catalog catalog in catalogs)
				this.catalogs.Add(catalog);
		}

		public event InitializeAsyncCompletedHandler InitializeAsyncCompleted;
		public event GetCatalogsAsyncCompletedHandler GetCatalogsAsyncCompleted;
		public event GetCubesAsyncCompletedHandler GetCubesAsyncCompleted;
		public event SetCatalogAsyncCompletedHandler SetCatalogAsyncCompleted;
		public event SetCubeAsyncCompletedHandler SetCubeAsyncCompleted;

		public void InitializeAsync(object userState)
		{
			this.IsInitializing = true;
			this.Later(() =>
			{
				this.IsInitializing = false;
				this.IsInitialized = true;
				if (this.InitializeAsyncCompleted != null)
					this.InitializeAsyncCompleted(this, new InitializeAsyncCompletedEventArgs(userState));
			});
		}

		public void GetCatalogsAsync(object userState)
		{
			if (!this.IsInitialized)
			{
				this.Fail("The data source is not initialized.");
				return;
			}

			CatalogsCollection answer = new CatalogsCollection();
			foreach (Catalog catalog in this.catalogs)
				answer.Add(catalog);

			this.Later(() =>
			{
				if (this.GetCatalogsAsyncCompleted != null)
					this.GetCatalogsAsyncCompleted(this, new GetCatalogsAsyncCompletedEventArgs(answer, userState));
			});
		}

		public void GetCubesAsync(object userState)
		{
			if (this.Catalog == null)
			{
				this.Fail("No catalog is set.");
				return;
			}

			CubesCollection answer = CubesOf(this.Catalog);
			this.Later(() =>
			{
				if (this.GetCubesAsyncCompleted != null)
					this.GetCubesAsyncCompleted(this, new GetCubesAsyncCompletedEventArgs(answer, userState));
			});
		}

		/// <summary>Sets the current catalog; with loadChildren, the answer carries its cubes.</summary>
		public void SetCatalogAsync(string catalogName, bool loadChildren, object userState)
		{
			Catalog catalog = null;
			foreach (Catalog candidate in this.catalogs)
			{
				if (candidate.Name == catalogName)
					catalog = candidate;
			}

			if (!this.IsInitialized || catalog == null)
			{
				this.Fail(string.Format("The catalog '{0}' does not exist.", catalogName));
				return;
			}

			this.OnDataSourceChanging(DataSourceChangeType.Catalog);
			CubesCollection answer = loadChildren ? CubesOf(catalog) : null;

			this.Later(() =>
			{
				this.Catalog = catalog;
				this.Cube = null;
				this.DataSourceInternal.MetadataTree = null;
				this.OnDataSourceChanged(DataSourceChangeType.Catalog);
				if (this.SetCatalogAsyncCompleted != null)
					this.SetCatalogAsyncCompleted(this, new SetCatalogAsyncCompletedEventArgs(answer, userState));
			});
		}

		/// <summary>Sets the current cube of the current catalog; with loadChildren, its metadata tree is loaded.</summary>
		public void SetCubeAsync(string cubeName, bool loadChildren, object userState)
		{
			Cube cube = null;
			if (this.Catalog != null)
			{
				foreach (Cube candidate in this.Catalog.Cubes)
				{
					if (candidate.Name == cubeName)
						cube = candidate;
				}
			}

			if (cube == null)
			{
				this.Fail(string.Format("The cube '{0}' does not exist.", cubeName));
				return;
			}

			this.OnDataSourceChanging(DataSourceChangeType.Cube);

			this.Later(() =>
			{
				this.Cube = cube;
				this.DataSourceInternal.MetadataTree = loadChildren ? cube.MetadataTree : null;
				this.OnDataSourceChanged(DataSourceChangeType.Cube);
				if (this.SetCubeAsyncCompleted != null)
					this.SetCubeAsyncCompleted(this, new SetCubeAsyncCompletedEventArgs(userState));
			});
		}

		private static CubesCollection CubesOf(Catalog catalog)
		{
			CubesCollection cubes = new CubesCollection();
			foreach (Cube cube in catalog.Cubes)
				cubes.Add(cube);
			return cubes;
		}

		/// <summary>A failed request answers, later, with a DataSourceError.</summary>
		private void Fail(string message)
		{
			this.Later(() => this.OnDataSourceError(new InvalidOperationException(message)));
		}

		/// <summary>Answers run in the order asked, one a timer tick, on the thread that asked.</summary>
		private void Later(Action answer)
		{
			this.answers.Enqueue(answer);

			if (this.answerTimer == null)
			{
				this.answerTimer = new Timer();
				this.answerTimer.Interval = 10;
				this.answerTimer.Tick += this.OnAnswerTimerTick;
			}

			this.answerTimer.Start();
		}

		private void OnAnswerTimerTick(object sender, EventArgs e)
		{
			if (this.answers.Count == 1)
				this.answerTimer.Stop();

			this.answers.Dequeue()();
		}
	}
}
