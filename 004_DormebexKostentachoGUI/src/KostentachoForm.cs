/*
 * Shows the quantities and prices from a cost XML data set as a chart in a window.
 * InitializeDataSet loads a whole file, and UpdateDataSet merges a change file into the loaded
 * data. Other threads reach both through InitProgress and UpdateProgress, which move the call onto
 * the UI thread. FillChart then picks one of four views from the showPrices and showDetails flags:
 * quantities per Gewerk or per Material split by Einheit, or total prices per Gewerk or per
 * Material. The unit colors, chart settings, window placement and toggle flags are restored from a
 * resource file when the form is built and written back to it when the form closes.
 */
#region Using directives

using System;
using System.IO;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Data;
using System.Resources;
using System.Windows.Forms;
using SysaVo.ChartFX;
using Dormebex.Interfaces;

#endregion

namespace Dormebex.KostentachoGUI
{
	/// <summary>
	/// KostentachoForm zeigt die Mengen an
	/// </summary>
	public class KostentachoForm : System.Windows.Forms.Form
	{
		//	Command IDs
		private const int CmdShowDetails = 4;
		private const int CmdShowPrices = 5;
		private const int CmdOnTop = 6;
		/// <summary>
		/// CmdEdit and CmdToolbar address commands the chart control already has, whose
		/// sub-commands LoadResource edits; the three IDs above are added by LoadResource as new
		/// toggle commands.
		/// </summary>
		private const int CmdEdit = 29470;
		private const int CmdToolbar = 29476;

		SysaVo.ChartFX.Chart chart1;
		private System.Windows.Forms.StatusBar statusBar1;

		/// <summary>
		/// Used to turn Gewerk numbers into the display names shown in legends and price rows.
		/// </summary>
		NemAll_DataGeneral ObvoNiaData;
		NemAll_UtilityLanguage ObvoNiaLang;
		/// <summary>
		/// Maps each Einheit string, and the currency string in price views, to a series color; it
		/// is filled from the saved file, extended while building views and written back on close.
		/// </summary>
		MassenDisplay colorTable;
		System.Resources.ResourceManager res;

		//	States
		bool showDetails;
		bool showPrices;
		bool onTop;
		/// <summary>
		/// Divisors applied to the window size before it is saved; both stay 1 unless
		/// setDialogBaseUnit is called.
		/// </summary>
		double m_scaleX=1,m_scaleY=1;
		/// <summary>
		/// True only while FillChart runs, so chart1_AttributesChanged ignores the attribute
		/// changes caused by redrawing and leaves colorTable untouched.
		/// </summary>
		bool m_updating = false;
		/// <summary>
		/// When true, UpdateDataSet dumps the incoming and merged data sets to test.xml and
		/// test.xsd in the working directory.
		/// </summary>
		bool test = false;

		private System.Windows.Forms.ImageList imageList1;
		private Kostentachometer kostentachometer1;
		private System.ComponentModel.IContainer components;

		public KostentachoForm()
		{
			//
			// Required for Windows Form Designer support
			//
		
			ObvoNiaData = new NemAll_DataGeneral();
			ObvoNiaLang = new NemAll_UtilityLanguage();
			colorTable = new MassenDisplay();
			// The license is registered before InitializeComponent creates the chart.
			String ln="YOUR_CHARTFX_LICENSE_STRING";
			SysaVo.ChartFX.ChartWinForms.SetLicenseString(ln);
			res = new System.Resources.ResourceManager(typeof(KostentachoForm));
	
			// InitializeComponent must run before LoadResource, which uses chart1, imageList1, res
			// and colorTable; all of these exist by this point.
			InitializeComponent();

			LoadResource();

		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		
		private delegate void UpdateProgressDelegate(string fileName);
		public void UpdateProgress(string fileName)
		{
			// A delegate is needed here because the calling thread is not
			// the thread that created the form.
			//
			if (chart1.InvokeRequired)
			{
				UpdateProgressDelegate self = new UpdateProgressDelegate(UpdateProgress);
				// BeginInvoke only queues the call and returns at once, so the caller neither
				// waits for the merge nor sees its result; queued calls run on the UI thread in
				// the order they were posted.
				BeginInvoke(self, new object[] { fileName});
			}
			else
			{
				UpdateDataSet(fileName);
			}
		}

		private delegate void InitProgressDelegate(string fileName);
		public void InitProgress(string fileName)
		{
			if (chart1.InvokeRequired)
			{
				InitProgressDelegate self = new InitProgressDelegate(InitProgress);
				// Same marshalling as UpdateProgress: the caller returns before the file is
				// loaded, and the bool result of InitializeDataSet is dropped.
				BeginInvoke(self, new object[] { fileName});
			}
			else
			{
				InitializeDataSet(fileName);
			}
		}

		/// <summary>
		/// Example: with scaleX 1.25, a window 1000 pixels wide is saved as width 800 on close.
		/// </summary>
		public void setDialogBaseUnit(double scaleX, double scaleY)
		{
			m_scaleX = scaleX;
			m_scaleY = scaleY;
		}


		/// <summary>
		/// Writes to the status bar, not to the form caption, which the view methods set.
		/// </summary>
		public void setText(String fileName)
		{
			statusBar1.Text = fileName;
			statusBar1.Invalidate();
		}

		/// <summary>
		/// Replaces the loaded data with the file's content. The price command is enabled only if
		/// at least one element has Einheitspreis &gt; 0. Otherwise showPrices is forced off, so
		/// FillChart draws quantities even if prices were on in the last session. Rows[0] requires
		/// the file to contain a Project row.
		/// </summary>
		public bool InitializeDataSet(string fileName)
		{
			ArrayList PLZ_Error=new System.Collections.ArrayList();

			kostentachometer1.Clear();
			kostentachometer1.ReadXml(fileName);

			string queryString;

			queryString = "Einheitspreis > 0";

			DataRow[] foundRows;
			foundRows = kostentachometer1.Element.Select(queryString);

			if (foundRows.Length > 0)
			{
				chart1.Commands[CmdShowPrices].Enabled = true;
				// Registers the currency as a colorTable entry, so the single price series has a
				// color that is saved on close.
				colorTable.addEinheit(ObvoNiaLang.getCurrency());
			}
			else
			{
				showPrices = false;
				chart1.Commands[CmdShowPrices].Enabled = false;
			}

			Kostentachometer.ProjectDataTable projectTable = kostentachometer1.Project;
			Kostentachometer.ProjectRow row = (Kostentachometer.ProjectRow)projectTable.Rows[0];
			string titleString;
			// Status text has the form "< name > " followed by the created text, erstelltvon, the
			// at text and erstelltam.
			titleString = "< " + row.name + " > " 
				+ res.GetString("created")              
				+ row.erstelltvon + res.GetString("at") +row.erstelltam; 
			setText(titleString);
			bool ret = FillChart();

			return ret;
		}

		/// <summary>
		/// Every Element row whose Allright_Bauteil_ID equals the argument is marked deleted, and
		/// the method always returns true. Single quotes are doubled so an ID such as a'b becomes
		/// the filter literal 'a''b'. The rows leave the table when MergeDataSet calls
		/// AcceptChanges.
		/// </summary>
		public bool eraseEntries(string bauteil_ID)
		{
			string queryString;

			queryString = kostentachometer1.Element.Allright_Bauteil_IDColumn.ColumnName + " = '" + (bauteil_ID == null ? null : bauteil_ID.Replace("'", "''")) + "'";

			string id = kostentachometer1.Element.Allright_Bauteil_IDColumn.ColumnName; 

			DataRow[] foundRows;
			foundRows = kostentachometer1.Element.Select(queryString);

			foreach (DataRow row in foundRows)
			{
				Kostentachometer.ElementRow erow = (Kostentachometer.ElementRow)row;
				erow.Delete();
			}
			return true;
		}


		/// <summary>
		/// Works in two passes. First, all existing rows of every Bauteil ID that occurs in
		/// changings are erased. Second, a copy of each changed row with non-zero Menge is
		/// appended. Example: the table holds two rows for A and one for B, and changings holds A
		/// with Menge 5 and A with Menge 0. Both old A rows go, one new A row is added and B stays,
		/// so sending a component with Menge 0 removes it. Returns whether any rows remain.
		/// </summary>
		public bool MergeDataSet(Kostentachometer.ElementDataTable changings)
		{

			string oldFile="";

			Kostentachometer.ElementDataTable table = kostentachometer1.Element;

			table.BeginInit();

			string allrightID;
			foreach(Kostentachometer.ElementRow changed_row in changings.Rows)
			{
				allrightID = changed_row.Allright_Bauteil_ID;
				// oldFile is never reassigned, so only an empty ID skips the erase; an ID that
				// appears several times is simply erased again.
				if (!oldFile.Equals(allrightID))
				{
					eraseEntries(allrightID);
				}
			}

			double menge;
			Kostentachometer.ElementRow row;
			foreach(Kostentachometer.ElementRow changed_row in changings.Rows)
			{
				menge = changed_row.Menge;
				if (menge != 0)
				{
					row = table.NewElementRow();
					row.Allright_Bauteil_ID = changed_row.Allright_Bauteil_ID;
					row.Gewerk = changed_row.Gewerk;
					row.Menge = changed_row.Menge;
					row.Einheit = changed_row.Einheit;
					row.Einheitspreis = changed_row.Einheitspreis;
					row.Material = changed_row.Material;
					table.AddElementRow(row);
				}
			}
			table.EndInit();
			// Commits the deletions and additions, so Rows.Count below counts only surviving and
			// new rows.
			table.AcceptChanges();
			return table.Rows.Count>0;

		}

		/// <summary>
		/// Reads the change file into its own data set and merges only its Element rows into
		/// kostentachometer1. The status text comes from the change file's Project row and uses the
		/// changed text. If the merge leaves the table empty, the form closes and false is
		/// returned.
		/// </summary>
		public bool UpdateDataSet(string fileName)
		{
			Kostentachometer newTacho = new Kostentachometer();
			newTacho.ReadXml(fileName);

			if (test)
			{
				newTacho.WriteXml("test.xml");
				newTacho.WriteXmlSchema("test.xsd");
			}

			if (MergeDataSet(newTacho.Element))
			{
				if (test)
				{
					kostentachometer1.WriteXml("test.xml");
				}

				Kostentachometer.ProjectDataTable projectTable = newTacho.Project;
				Kostentachometer.ProjectRow row = (Kostentachometer.ProjectRow)projectTable.Rows[0];
				string titleString; 
				titleString = "< " + row.name + " > " 
					+ res.GetString("changed")              
					+ row.erstelltvon + res.GetString("at") +row.erstelltam; 

				setText(titleString);
				return FillChart();
			}
			// Closing raises KostentachoForm_Closing, so the settings are still saved when the
			// data runs out.
			Close();
			return false;
		}

		/// <summary>
		/// The view is sorted by Gewerk, so equal values lie next to each other, and a value is
		/// added whenever it differs from the previous one. Example: Gewerk values 3, 1, 3, 2 sort
		/// to 1, 2, 3, 3 and give [1, 2, 3] as ints.
		/// </summary>
		System.Collections.ArrayList searchDifferentGewerke()
		{
			System.Collections.ArrayList gewerkstammList = new System.Collections.ArrayList();
			Kostentachometer.ElementDataTable table = kostentachometer1.Element;
			DataView gewerkeView = new DataView();

			gewerkeView.Table = table;

			gewerkeView.Sort = "Gewerk"; 

			DataRowView row;

			int anzGewerke=0;
			object object_old_gewerk=-99;

			for(int i=0; i < gewerkeView.Count; i++)
			{
				row = gewerkeView[i]; 

				if(!object_old_gewerk.Equals(row["Gewerk"]))
				{
					object_old_gewerk = row["Gewerk"];

					gewerkstammList.Add(System.Convert.ToInt32(object_old_gewerk)); 
					anzGewerke++;
				}
			}
			return gewerkstammList;
		}

		/// <summary>
		/// Returns each distinct Einheit once, in descending sort order. Each one is also added to
		/// colorTable, so every unit shown in a quantity view has a color entry.
		/// </summary>
		System.Collections.ArrayList searchDifferentQualities()
		{
			System.Collections.ArrayList qualityList = new System.Collections.ArrayList();

			Kostentachometer.ElementDataTable table = kostentachometer1.Element;

			DataView qualityView = new DataView();

			qualityView.Table = table;

			qualityView.Sort = "Einheit DESC"; 

			DataRowView row; 

			int anzQualities=0; 

			string oldQuality="";


			for(int i=0; i < qualityView.Count; i++)
			{
				row = qualityView[i]; 
				if(!oldQuality.Equals(row["Einheit"])) 
				{
					oldQuality = row["Einheit"].ToString();

					qualityList.Add(oldQuality); 
					// Color Table for Display

					colorTable.addEinheit(oldQuality);
					anzQualities++;
				}
			}
			return qualityList;
		}

		/// <summary>
		/// Returns each distinct Material once, in sort order; the starting value "?" only has to
		/// differ from the first material.
		/// </summary>
		System.Collections.ArrayList searchDifferentMaterials()
		{
			System.Collections.ArrayList materialList = new System.Collections.ArrayList();

			Kostentachometer.ElementDataTable table = kostentachometer1.Element;

			DataView materialView = new DataView();

			materialView.Table = table;

			materialView.Sort = "Material"; 

			DataRowView row; 

			int anzMaterials=0; 

			string oldMaterial="?";

			for(int i=0; i < materialView.Count; i++)
			{
				row = materialView[i]; 
				if(!oldMaterial.Equals(row["Material"])) 
				{
					oldMaterial = row["Material"].ToString();

					materialList.Add(oldMaterial); 
					anzMaterials++;
				}
			}
			return materialList;
		}

		/// <summary>
		/// Mapping of the flags: no prices and no details gives ViewMassen; details only gives
		/// ViewMaterial; prices only gives ViewPrices; both give ViewPricesByMaterial.
		/// </summary>
		bool FillChart()
		{
			m_updating=true;
			bool ret;

			if (showPrices)
			{
				if (showDetails)
				{
					ret = ViewPricesByMaterial();
				}
				else
				{
					ret = ViewPrices();
				}
			}
			else
			{
				if (showDetails)
				{
					ret = ViewMaterial();
				}
				else
				{
					ret = ViewMassen();
				}
			}
			m_updating = false;
			return ret;
		}

		/// <summary>
		/// Builds a matrix with one series per unit (j) and one point per Gewerk (i). Each cell
		/// holds the summed Menge of the rows with that Gewerk and unit. Example: for Gewerk 1 with
		/// rows (m2, 10), (m2, 5) and (St, 3), the m2 cell of point 0 is 15 and the St cell is 3.
		/// </summary>
		bool ViewMassen()
		{
			Kostentachometer.ElementDataTable table = kostentachometer1.Element;

			DataView gewerkeView = new DataView();

			gewerkeView.Table = table;

			gewerkeView.Sort = "Gewerk"; 

			System.Collections.ArrayList gewerkeList = searchDifferentGewerke();

			System.Collections.ArrayList qualityList = searchDifferentQualities();
			
			chart1.SuspendLayout();

			chart1.Series.Clear();
			chart1.SerKey.Clear();
			chart1.SerLeg.Clear();

			chart1.OpenData(COD.Values, qualityList.Count, gewerkeList.Count);

			for(int i=0; i < gewerkeList.Count; i++)
			{
				for(int j=0; j < qualityList.Count; j++)
				{
					chart1.Value[j,i] = 0; // Initialisierung	
				}

				int gewerk = (int)gewerkeList[i];

				// FindRows searches on the view's sort key, so the Gewerk sort set above is
				// required here.
				DataRowView[] foundRows = gewerkeView.FindRows(gewerk);

				foreach (DataRowView row in foundRows)
				{
					for(int j=0; j < qualityList.Count; j++)
					{
						if((qualityList[j].ToString().Equals(row["Einheit"].ToString())))
						{
							chart1.Value[j,i] += (double)row["Menge"];
							break;
						}
					}
				}
				for(int j=0; j < qualityList.Count; j++)
				{
					if(chart1.Value[j,i]==0)
					{
						chart1.Value[j,i] = 1E108;
					}
				}
			}
			chart1.CloseData(COD.Values);

			for(int i=0; i < gewerkeList.Count; i++)
			{

				int gewerk = (int)gewerkeList[i];

				// Legend entry i labels point i with the Gewerk's display name, in the same
				// ascending order used for the values.
				chart1.Legend[i] = ObvoNiaData.TradingName(gewerk);

			}

			for(int j=0; j < qualityList.Count; j++)
			{
				chart1.SerLeg[j] = qualityList[j].ToString();
				chart1.SerKey[j] = qualityList[j].ToString();
				// SerKey holds the unit string, which chart1_AttributesChanged uses to store a
				// user-changed color back under that unit.
				chart1.Series[j].Color = colorTable.getColor(qualityList[j].ToString());
			}

			chart1.ResumeLayout();

			chart1.SerLegBox = true;
			chart1.Titles[0].Text = "";
			Text = res.GetString("$this.Text");
			return true;
		}

		/// <summary>
		/// Same matrix as ViewMassen, but with one point per Material. FindRows matches the
		/// material string against the view's Material sort key.
		/// </summary>
		bool ViewMaterial()
		{
			Kostentachometer.ElementDataTable table = kostentachometer1.Element;

			DataView materialView = new DataView();	

			materialView.Table = table;

			materialView.Sort = "Material"; 

			System.Collections.ArrayList materialList = searchDifferentMaterials();

			System.Collections.ArrayList qualityList = searchDifferentQualities();
			
			chart1.SuspendLayout();

			chart1.Series.Clear();
			chart1.SerKey.Clear();
			chart1.SerLeg.Clear();

			chart1.OpenData(COD.Values, qualityList.Count, materialList.Count);

			for(int i=0; i < materialList.Count; i++)
			{
				for(int j=0; j < qualityList.Count; j++)
				{
					chart1.Value[j,i] = 0; // Initialisierung	
				}

				DataRowView[] foundRows = materialView.FindRows(materialList[i].ToString());

				foreach (DataRowView row in foundRows)
				{
					for(int j=0; j < qualityList.Count; j++)
					{
						if((qualityList[j].ToString().Equals(row["Einheit"].ToString())))
						{

							chart1.Value[j,i] += (double)row["Menge"];
							break;
						}
					}
				}
				for(int j=0; j < qualityList.Count; j++)
				{
					if(chart1.Value[j,i]==0)
					{
						chart1.Value[j,i] = 1E108;
					}
				}
			}
			chart1.CloseData(COD.Values);

			for(int i=0; i < materialList.Count; i++)
			{
				chart1.Legend[i] = materialList[i].ToString();
			}

			for(int j=0; j < qualityList.Count; j++)
			{
				chart1.SerLeg[j] = qualityList[j].ToString();
				chart1.SerKey[j] = qualityList[j].ToString();
				chart1.Series[j].Color = colorTable.getColor(qualityList[j].ToString());
			}

			chart1.ResumeLayout();

			chart1.SerLegBox = true;
			chart1.Titles[0].Text = "";
			Text = res.GetString("$this.Text");
			return true;
		}

		// helper functions for the "Massenübersicht"
		bool ViewQuantities(System.Collections.ArrayList gewerkeListe, int anzGewerke)
		{
			massen massenview = new massen();
			Kostentachometer.ElementDataTable table = kostentachometer1.Element;

			DataView gewerkeView = new DataView();
			gewerkeView.Table = table;
			gewerkeView.Sort = "Gewerk, Einheit"; 

			DataRowView row;

			int olderGewerk=-1; 

			massen.MassenuebersichtRow nrow = massenview.Massenuebersicht.NewMassenuebersichtRow();

			massen.MassenuebersichtDataTable newtable = massenview.Massenuebersicht;

			nrow.Einheit="";
			nrow.Menge=0;

			for(int i=0; i < gewerkeView.Count; i++)
			{
				row = gewerkeView[i]; 
				if((olderGewerk==(System.Convert.ToInt32(row["Gewerk"]))) && nrow.Einheit.Equals(row["Einheit"]))
				{
					nrow.Menge += System.Convert.ToDouble(row["Menge"]);
				}
				else
				{
					// A finished group is added only if its sum is positive. Otherwise the same
					// row object is reused and overwritten by the next group. Example: a group
					// summing to 0 produces no row.
					if(nrow.Menge>0)
					{
						newtable.AddMassenuebersichtRow(nrow);

						nrow = massenview.Massenuebersicht.NewMassenuebersichtRow();
					}
					olderGewerk = System.Convert.ToInt32(row["Gewerk"]);
					nrow.Gewerk = ObvoNiaData.TradingName(olderGewerk);
					nrow.Einheit = row["Einheit"].ToString();
					nrow.Menge = System.Convert.ToDouble(row["Menge"]);
				}
			}
			if(nrow.Menge>0)
			{
				newtable.AddMassenuebersichtRow(nrow);
			}

			gewerkeView.Table = massenview.Massenuebersicht;  
			gewerkeView.Sort = "Gewerk, Menge DESC"; 

			chart1.DataSourceSettings.DataSource = gewerkeView;

			Text = res.GetString("$this.Text");
			return true;
		}

		/// <summary>
		/// Sums Einheitspreis × Menge per Gewerk over runs of the Gewerk-sorted view. Example: rows
		/// (10 × 3) and (4 × 5) for Gewerk 2 give a Gesamtpreis of 50. Groups whose sum is not
		/// positive get no row and do not count toward total. The chart is then bound to the price
		/// rows, largest first, and its title shows total as currency.
		/// </summary>
		bool ViewPrices()
		{
			double total = 0;
			PriceTable rpt = new PriceTable();

			Kostentachometer.ElementDataTable table = kostentachometer1.Element;

			DataView gewerkeView = new DataView();

			gewerkeView.Table = table;

			gewerkeView.Sort = "Gewerk"; 

			DataRowView row;

			// -1 makes the first row start a group; because Gesamtpreis starts at 0, the empty
			// starting row is never added.
			int olderGewerk=-1; 

			chart1.Series.Clear();
			chart1.SerKey.Clear();
			chart1.SerLeg.Clear();



			PriceTable.PreistabelleRow prow = rpt.Preistabelle.NewPreistabelleRow();
			PriceTable.PreistabelleDataTable newtable = rpt.Preistabelle;

			prow.Gesamtpreis=0;

			for(int i=0; i < gewerkeView.Count; i++)
			{
				row = gewerkeView[i]; 
				if(olderGewerk==(System.Convert.ToInt32(row["Gewerk"])))
				{
					prow.Gesamtpreis += ((double)row["Einheitspreis"]) * ((double)row["Menge"]);
				}
				else
				{
					if(prow.Gesamtpreis>0)
					{
						total += prow.Gesamtpreis;

						newtable.AddPreistabelleRow(prow);

						prow = rpt.Preistabelle.NewPreistabelleRow();
					}
					olderGewerk = System.Convert.ToInt32(row["Gewerk"]);
					prow.Gewerk = ObvoNiaData.TradingName(olderGewerk);
					prow.Gesamtpreis = ((double)row["Einheitspreis"]) * ((double)row["Menge"]);
				}
			}
			if(prow.Gesamtpreis>0)
			{
				total += prow.Gesamtpreis;
				newtable.AddPreistabelleRow(prow);
			}

			gewerkeView.Table = rpt.Preistabelle; 
			gewerkeView.Sort = "Gesamtpreis DESC"; 

			chart1.DataSourceSettings.DataSource = gewerkeView;

			chart1.Titles[0].Text = res.GetString("TotalAmount")+ObvoNiaLang.getCurrency(total);

			// One series, colored by the currency entry that chart1_AttributesChanged updates
			// while showPrices is on.
			chart1.Series[0].Color = colorTable.getColor(ObvoNiaLang.getCurrency());

			chart1.SerLegBox = false;

			Text = res.GetString("TitlePrice");
			return true;
		}

		/// <summary>
		/// Same grouping as ViewPrices, but the runs are per Material; olderGewerk holds the
		/// previous material name, and "?" only has to differ from the first material.
		/// </summary>
		bool ViewPricesByMaterial()
		{
			double total = 0;
			PriceTable rpt = new PriceTable();

			Kostentachometer.ElementDataTable table = kostentachometer1.Element;

			DataView gewerkeView = new DataView();

			gewerkeView.Table = table;

			gewerkeView.Sort = "Material"; 

			DataRowView row;

			string olderGewerk = "?"; 

			chart1.Series.Clear();
			chart1.SerKey.Clear();
			chart1.SerLeg.Clear();

			PriceTable.PreistabelleRow prow = rpt.Preistabelle.NewPreistabelleRow();
			PriceTable.PreistabelleDataTable newtable = rpt.Preistabelle;

			prow.Gesamtpreis=0;

			for(int i=0; i < gewerkeView.Count; i++)
			{
				row = gewerkeView[i]; 
				if(olderGewerk.Equals(row["Material"].ToString()))
				{
					prow.Gesamtpreis += ((double)row["Einheitspreis"]) * ((double)row["Menge"]);
				}
				else
				{
					if(prow.Gesamtpreis>0)
					{
						total += prow.Gesamtpreis;

						newtable.AddPreistabelleRow(prow);

						prow = rpt.Preistabelle.NewPreistabelleRow();
					}
					olderGewerk = row["Material"].ToString();

					// The material name goes into the Gewerk column, which labels the bar.
					prow.Gewerk = olderGewerk;
					prow.Gesamtpreis = ((double)row["Einheitspreis"]) * ((double)row["Menge"]);
				}
			}
			if(prow.Gesamtpreis>0)
			{
				total += prow.Gesamtpreis;
				newtable.AddPreistabelleRow(prow);
			}

			gewerkeView.Table = rpt.Preistabelle; 
			gewerkeView.Sort = "Gesamtpreis DESC"; 

			chart1.DataSourceSettings.DataSource = gewerkeView;

			chart1.Series[0].Color = colorTable.getColor(ObvoNiaLang.getCurrency());

			chart1.Titles[0].Text = res.GetString("TotalAmount")+ObvoNiaLang.getCurrency(total);

			chart1.SerLegBox = false;

			Text = res.GetString("TitlePrice");
			return true;
		}

		// keep the original from VisualStudio.Net
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(KostentachoForm));
			SysaVo.ChartFX.TitleDockable titleDockable1 = new SysaVo.ChartFX.TitleDockable();
			this.chart1 = new SysaVo.ChartFX.Chart();
			this.statusBar1 = new System.Windows.Forms.StatusBar();
			this.imageList1 = new System.Windows.Forms.ImageList(this.components);
			this.kostentachometer1 = new Kostentachometer();
			((System.ComponentModel.ISupportInitialize)(this.kostentachometer1)).BeginInit();
			this.SuspendLayout();
			// 
			// chart1
			// 
			this.chart1.AxisY.LabelsFormat.Decimals = 0;
			resources.ApplyResources(this.chart1, "chart1");
			this.chart1.Gallery = SysaVo.ChartFX.Gallery.Gantt;
			this.chart1.Name = "chart1";
			titleDockable1.Font = new System.Drawing.Font("Arial", 11.25F);
			this.chart1.Titles.AddRange(new SysaVo.ChartFX.TitleDockable[] {
																				   titleDockable1});
			this.chart1.UserCommand += new SysaVo.ChartFX.CommandUIEventHandler(this.chart1_UserCommand);
			this.chart1.AttributesChanged += new System.EventHandler(this.chart1_AttributesChanged);
			// 
			// statusBar1
			// 
			resources.ApplyResources(this.statusBar1, "statusBar1");
			this.statusBar1.Name = "statusBar1";
			// 
			// imageList1
			// 
			this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
			this.imageList1.TransparentColor = System.Drawing.Color.White;
			this.imageList1.Images.SetKeyName(0, "");
			this.imageList1.Images.SetKeyName(1, "");
			this.imageList1.Images.SetKeyName(2, "ontop.bmp");
			// 
			// kostentachometer1
			// 
			this.kostentachometer1.DataSetName = "Kostentachometer";
			this.kostentachometer1.Locale = new System.Globalization.CultureInfo("de-DE");
			this.kostentachometer1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
			// 
			// KostentachoForm
			// 
			resources.ApplyResources(this, "$this");
			this.Controls.Add(this.statusBar1);
			this.Controls.Add(this.chart1);
			this.Name = "KostentachoForm";
			this.Closing += new System.ComponentModel.CancelEventHandler(this.KostentachoForm_Closing);
			this.Load += new System.EventHandler(this.KostentachoForm_Load);
			((System.ComponentModel.ISupportInitialize)(this.kostentachometer1)).EndInit();
			this.ResumeLayout(false);

		}
		private void KostentachoForm_Load(object sender, System.EventArgs e)
		{
		}

		/// <summary>
		/// Sets the defaults first and then overrides them from the file saved by
		/// KostentachoForm_Closing. Each key is split at its first space or '|' into at most two
		/// parts, so "Einheit|m2" yields "Einheit" and "m2". Any exception while reading closes the
		/// reader and deletes the file, so the next start uses the defaults. The toolbar and menus
		/// are then customised.
		/// </summary>
		private void LoadResource()
		{
			chart1.Stacked = Stacked.Normal;
			chart1.PersonalizedName = "KT.Chart1";
			
			// Read and set the data from the previous run.
			string fullname = NemAll_FileAccess.GetUSRPath()
				+ "KTacho.resources";

			if (File.Exists(fullname))
			{
				ResourceReader reader = null;
				try
				{
					reader = new ResourceReader( fullname );
					IDictionaryEnumerator e = reader.GetEnumerator();

					while (e.MoveNext())
					{
						char[] ch = new char[2] {' ', '|'};
						string name = e.Key.ToString();
						string[] strArr = name.Split(ch, 2);

						// colors
						if (strArr[0] == "Einheit")
						{
							System.Drawing.Color col = (System.Drawing.Color)e.Value;
							colorTable.addEinheit(strArr[1], col);
						}	
						else if (name == "Stacked")
						{
							chart1.Stacked = (Stacked)e.Value;
						}
						else if (name == "Gallery")
						{
							chart1.Gallery = (Gallery)e.Value;
						}
						else if (name == "Cylinder")
						{
							chart1.CylSides = (short)e.Value;
						}
						else if (name == "Chart3D")
						{
							chart1.Chart3D = (bool)e.Value;
						}
						else if (name == "PointLabels")
						{
							chart1.PointLabels = (bool)e.Value;
						}
						else if (name == "Toolbar")
						{
							chart1.ToolBar = (bool)e.Value;
						}
						else if (name == "Location")
						{
							Point pt=(Point)e.Value;
							StartPosition=FormStartPosition.Manual;
							// StartPosition becomes Manual either way, but a saved position with
							// neither coordinate above 0 is not applied.
							if ((pt.X > 0) || (pt.Y > 0))
							{
								Location = pt;
							}
						}
						else if (name == "Size")
						{
							Size s=(Size)e.Value;
							// The saved size is applied only when both dimensions exceed
							// MinimumSize.
							if ((s.Width > MinimumSize.Width) && (s.Height > MinimumSize.Height))
							{
								Size = (Size)e.Value;
							}
						}
						else if (name == "ShowDetails")
						{
							showDetails=(bool)e.Value;
						}
						else if (name == "ShowPrices")
						{
							showPrices=(bool)e.Value;
						}
						else if (name == "onTop")
						{
							onTop=(bool)e.Value;
							TopMost=onTop;
						}
					}
					reader.Close();
				}
				catch (Exception)
				{
					if (reader != null)
					{
						reader.Close();
					}
					System.IO.File.Delete(fullname);
				}
			}

			// modify the chart
			chart1.ToolBarObj.RemoveAt(0,1);
			CommandBar com = chart1.Commands;
			com[CmdEdit].RemoveSubCommand(2);
			com[CmdEdit].RemoveSubCommand(5);
			com[CmdEdit].RemoveSubCommand(8);
			com[CmdEdit].RemoveSubCommand(8);
			com[CmdEdit].RemoveSubCommand(1);
			com[CmdEdit].RemoveSubCommand(7);
			com[CmdEdit].RemoveSubCommand(9);
			com[CmdEdit].RemoveSubCommand(12);
			chart1.Commands.AddCommand(CmdShowDetails);
			chart1.Commands.AddCommand(CmdShowPrices);
			chart1.Commands.AddCommand(CmdOnTop);
			chart1.Commands[CmdShowDetails].Style = CommandStyle.Toggle;
			chart1.Commands[CmdShowDetails].Checked = showDetails;
			chart1.Commands[CmdShowPrices].Style = CommandStyle.Toggle;
			chart1.Commands[CmdShowPrices].Checked = showPrices;
			chart1.Commands[CmdOnTop].Style = CommandStyle.Toggle;
			chart1.Commands[CmdOnTop].Checked = onTop;
			chart1.Commands[CmdShowDetails].Picture = chart1.Commands.AddPicture(imageList1.Images[0]);
			chart1.Commands[CmdShowPrices].Picture = chart1.Commands.AddPicture(imageList1.Images[1]);
			chart1.Commands[CmdOnTop].Picture = chart1.Commands.AddPicture(imageList1.Images[2]);
			chart1.Commands[CmdShowDetails].Text = res.GetString("switch");
			chart1.Commands[CmdShowPrices].Text = res.GetString("prices");
			chart1.Commands[CmdOnTop].Text = res.GetString("on top");
			// Three slots opened at the start of the toolbar are filled with the three new toggle
			// commands.
			chart1.ToolBarObj.InsertAt(0,3);
			chart1.ToolBarObj[0] = CmdOnTop;
			chart1.ToolBarObj[1] = CmdShowDetails;
			chart1.ToolBarObj[2] = CmdShowPrices;
			
			chart1.Commands[CmdToolbar].InsertSubCommands(3,1);
			chart1.Commands[CmdToolbar].SubCommandID[1] = CmdOnTop;
			chart1.Commands[CmdToolbar].SubCommandID[2] = CmdShowDetails;
			chart1.Commands[CmdToolbar].SubCommandID[3] = CmdShowPrices;
		}

		/// <summary>
		/// Rewrites the whole file that LoadResource reads, using the same key names. Unit colors
		/// use the "Einheit|" prefix that LoadResource splits on. Because the file is recreated,
		/// closing while maximized or minimized drops Location and Size, and the next start falls
		/// back to the form's defaults.
		/// </summary>
		private void KostentachoForm_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// Serialize the data to a disk file.
			string productName = System.Windows.Forms.Application.ProductName;

			string fullname =
				NemAll_FileAccess.GetUSRPath()
				+ "KTacho.resources";

			ResourceWriter writer = new ResourceWriter( fullname );

			// colors
			for (int i=0; i < colorTable.Count(); i++)
			{
				ColorEinheit coe = colorTable.getEinheit(i);
				// use a "magic char"...
				writer.AddResource("Einheit|"+coe.Einheit, coe.Col1);
			}

			//	Chart1 variables
			writer.AddResource("Stacked", chart1.Stacked);
			writer.AddResource("Gallery", chart1.Gallery);
			writer.AddResource("Cylinder", chart1.CylSides);
			writer.AddResource("Chart3D", chart1.Chart3D);
			writer.AddResource("PointLabels", chart1.PointLabels);
			writer.AddResource("Toolbar", chart1.ToolBar);
	
			//	Form variables
			//	... but don't remember the position if maximized!
			if (WindowState == FormWindowState.Normal)
			{
				writer.AddResource("Location", Location);
				Size sz=Size;  //	save initial size if window not maximized at exit
				// Dividing by the scale factors from setDialogBaseUnit; with both at 1 the size is
				// saved unchanged.
				sz.Height = (int)(sz.Height / m_scaleY);
				sz.Width = (int)(sz.Width / m_scaleX);
				writer.AddResource("Size", sz);
			}

			writer.AddResource("ShowDetails", showDetails);
			writer.AddResource("ShowPrices", showPrices);
			writer.AddResource("onTop",onTop);

			writer.Generate();
			writer.Close();
		}

		/// <summary>
		/// Copies the toggle command's Checked state into its flag. Details and prices redraw
		/// through FillChart, while on-top only sets TopMost.
		/// </summary>
		private void chart1_UserCommand(object sender, SysaVo.ChartFX.CommandUIEventArgs e)
		{
			if (e.ID == CmdShowDetails)
			{
				showDetails = chart1.Commands[CmdShowDetails].Checked ;
				FillChart();
			}
			else if (e.ID == CmdShowPrices)
			{
				showPrices = chart1.Commands[CmdShowPrices].Checked ;
				FillChart();
			}
			else if (e.ID == CmdOnTop)
			{
				onTop = chart1.Commands[CmdOnTop].Checked ; 
				TopMost = onTop;
			}	
		}

		/// <summary>
		/// In the Gantt gallery, when the user changes the chart outside FillChart, the series
		/// colors are copied back into colorTable so they are saved on close. In price views the
		/// single series is stored under the currency; otherwise each series is stored under its
		/// SerKey unit.
		/// </summary>
		private void chart1_AttributesChanged(object sender, EventArgs e)
		{
			if (!m_updating)
			{
				if (this.chart1.Gallery == Gallery.Gantt)
				{
					int count = chart1.Series.Count;
					if (count==0) return;

					if (showPrices)
					{
						colorTable.setColor(ObvoNiaLang.getCurrency(), chart1.Series[0].Color);
					}
					else
					{
						for (int i=0; i < count; i++)
						{
							colorTable.setColor(chart1.SerKey[i], chart1.Series[i].Color);
						}
					}
				}
			}
		}
	} // class KostentachoForm
}
