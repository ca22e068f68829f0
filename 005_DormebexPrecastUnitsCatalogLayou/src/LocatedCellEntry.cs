/*
 * Settings entry for a located cell. It takes a LocatedCellGeneral and uses that general's
 * projection to build the shell, the representation and the clipping path. It connects the
 * representation to the general's view-direction event. It restores the dialog with the graphic
 * visible and starts the SVG graphic from the general's config file and SVG path. Graphic events
 * from the SVG control are passed on to the general.
 */
using System;
using System.ComponentModel;
using System.IO;
using Microsoft.Win32;
using Dormebex.DordaVik.UserControls;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.PrecastUnits.Catalog.Layout {
	public class LocatedCellEntry : IdEntry {
		private LocatedCellShell m_Shell;
		private LocatedCellRepresentation m_Representation;
		private LocatedCellClippingPath m_ClippingPath;

		/// <summary>
		/// general must not be null: general.createShell is called on the parameter itself, so the
		/// base class's substitution of null does not help here.
		/// </summary>
		public LocatedCellEntry(LocatedCellGeneral general) : base(general) {
			m_Shell = general.createShell();
			m_Representation = general.createRepresentation();
			m_ClippingPath = new LocatedCellClippingPath(general.Projection);

			// The representation is told whether the view is front-facing each time the general
			// changes its sight line.
			General.OnChangeViewDirection += new OnChangeViewDirectionDelegate(m_Representation.OnChangeViewDirection);
			// The entry's own SvgCommands gets the projection, next to the one the general added
			// to its list.
			SvgCommands.Add(General.Projection);
		}

		#region Properties

		[Browsable(false)]
		public LocatedCellGeneral General { get { return (LocatedCellGeneral)CellID; } }

		[Browsable(false)]
		public LocatedCellShell Shell { get { return m_Shell; } }

		[Browsable(false)]
		public LocatedCellRepresentation Representation { get { return m_Representation; } }

		[GlobalizedProperty(DisplayNameId = "9700664")]
		[Browsable(true)]
		[PropertyOrder(4)]
		public LocatedCellClippingPath ClippingPath { get { return m_ClippingPath; } }
		#endregion Properties

		#region Methods
		public override void restoreLayout(BaseDLG_Ctrl dialog, string strRegPath) {
			string storage = getRegStorage(strRegPath);
			RegistryKey regEntry = Registry.CurrentUser.CreateSubKey(storage);
			if (regEntry != null) {
				dialog.restoreSegments(regEntry);
				dialog.GrafikVisible = true;

				dialog.restorePosition(regEntry);
			}
			// The active graphic field is cleared even when no registry key could be opened.
			dialog.ActiveGraphicControl.FeldFuerAktiveGrafikLoeschen();

			string src = General.ConfigFile;
			string dst = General.PathSvgFiles;
			try {
				// File.GetAttributes throws for a missing path. The catch below then skips graphic
				// initialisation, and the dialog keeps no graphic.
				if ((File.GetAttributes(dst) != (FileAttributes)(-1)) && (File.GetAttributes(src) != (FileAttributes)(-1))) {
					dialog.GrafikInitialisation(src, dst, Resources.StringTable);
					// Refreshing right after initialisation lets the projection draw the current
					// sight line and rotation.
					General.refreshGraphic();
				}
			}
			catch (Exception) {
				// ignored
			}
		}

		/// <summary>
		/// Reaktion auf Grafik von SVG-Control
		/// </summary>
		public override bool OnChangeActiveGraphic(ref string value) {
			// Returns the general's result: true only when the command string was recognised and
			// applied.
			return General.OnChangeActiveGraphic(ref value);
		}

		#endregion Methods
	}
}
