/*
 * Editor commands that rework selected drawing entities. GlueLines merges lines: in Grid mode it
 * groups near-horizontal lines by Y and near-vertical lines by X and redraws each group as one
 * line, and in Pair mode it stretches a first picked line over a second one and erases the second.
 * HandleCmds copies, erases, highlights, lists, reports, swaps or zooms to objects by their
 * handles, using the clipboard or the command line. HyperLaunch opens the hyperlinks on a picked
 * entity, and LayerByColor and LayerByType move selected entities onto layers named after their
 * color index or DXF class. GlueLines and HandleCmds store the chosen keyword in the registry
 * under "ZalvaVio" and offer it as the next default, and the edits run inside one transaction per
 * command.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Text;
using System.Windows.Forms;

//
using DotNetSupp;
using IntelliCAD.EditorInput;
using IntelliCAD.Interop;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Teigha.DatabaseServices;
using Teigha.Geometry;

namespace ZalvaVio
{
	public sealed partial class ObjCmdUtils
	{
		#region "GlueLines"

		public static void GlueLines()
		{
			SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "");
			var RegKey = "ObjGluLin";
			var KeyOpt = new PromptKeywordOptions("\r\nDS> Option:");
			KeyOpt.Keywords.Add("Grid");
			KeyOpt.Keywords.Add("Pair");
			// The last option chosen is read back as the default, falling back to "Pair" on first
			// use, and is saved again once a keyword is accepted.
			KeyOpt.Keywords.Default = Conversions.ToString(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "TopOpt", "Pair"));
			var KeyRes = SupExtEditor.ActEdt().GetKeywords(KeyOpt);
			if (KeyRes.Status == PromptStatus.OK)
			{
				DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "TopOpt", KeyRes.StringResult);
				string KeyTxt = KeyRes.StringResult;
				if (Operators.CompareString(KeyTxt, "Grid", false) == 0)
				{
					var FilterList = new List<TypedValue>();
					FilterList.Add(new TypedValue(0, "LINE"));
					SupExtEditor.ActEdt().WriteMessage("\nDS> Select Line Objects ...");
					var SelFilter = new SelectionFilter(FilterList.ToArray());
					var SelRes = SupExtEditor.ActEdt().GetSelection(SelFilter);
					if (SelRes.Status == PromptStatus.OK)
					{
						var XLineData = new Dictionary<double, List<double>>();
						var YLineData = new Dictionary<double, List<double>>();
						var EraLst = new List<ObjectId>();
						using (var EntTrans = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
						{
							foreach (ObjectId ObjPtr in SelRes.Value.GetObjectIds())
							{
								var ObjLine = (Line) ObjPtr.GetObject(OpenMode.ForRead);
								var ObjSegment = new Segment(ObjLine.StartPoint, ObjLine.EndPoint);
								// Only lines passing the Segment horizontal or vertical test are
								// collected and later erased. Any other line in the selection is
								// left exactly as drawn.
								if (ObjSegment.IsHorz(5))
								{
									EraLst.Add(ObjPtr);
									// Lines are grouped by their start Y rounded to 8 decimals, so
									// collinear pieces share one key. For example, (0,2)-(3,2) and
									// (5,2)-(9,2) both key to 2 with X list [0,3,5,9], and they
									// are rebuilt as a single line from 0 to 9. Any gap between
									// pieces is bridged.
									double Key = DotNetSupp.GenDouble.RoundTo(ObjLine.StartPoint.Y, 8);
									if (XLineData.ContainsKey(Key))
									{
										XLineData[Key].Add(ObjLine.StartPoint.X);
										XLineData[Key].Add(ObjLine.EndPoint.X);
									}
									else
									{
										XLineData.Add(Key, new List<double>(new double[] {DotNetSupp.GenDouble.RoundTo(ObjLine.StartPoint.X, 8), DotNetSupp.GenDouble.RoundTo(ObjLine.EndPoint.X, 8)}));
									}
								}
								else if (ObjSegment.IsVert(5))
								{
									EraLst.Add(ObjPtr);
									// Vertical lines mirror the horizontal case: the start X is
									// the key and the Y ends are collected.
									double Key = DotNetSupp.GenDouble.RoundTo(ObjLine.StartPoint.X, 8);
									if (YLineData.ContainsKey(Key))
									{
										YLineData[Key].Add(ObjLine.StartPoint.Y);
										YLineData[Key].Add(ObjLine.EndPoint.Y);
									}
									else
									{
										YLineData.Add(Key, new List<double>(new double[] {DotNetSupp.GenDouble.RoundTo(ObjLine.StartPoint.Y, 8), DotNetSupp.GenDouble.RoundTo(ObjLine.EndPoint.Y, 8)}));
									}
								}
							}

							// The originals are erased before the merged lines are added. A group
							// with only one line is therefore replaced by an equivalent copy.
							SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs(), EraLst.ToArray());
							// Each group becomes one line from the smallest to the largest
							// collected coordinate, drawn at the group's key value.
							foreach (var TmpKey in XLineData)
								SupExtBlockRec.AddLine(SupExtEditor.ActSpc(), DotNetSupp.GenDouble.Minimum(TmpKey.Value), TmpKey.Key, DotNetSupp.GenDouble.Maximum(TmpKey.Value), TmpKey.Key);
							foreach (var TmpKey in YLineData)
								SupExtBlockRec.AddLine(SupExtEditor.ActSpc(), TmpKey.Key, DotNetSupp.GenDouble.Minimum(TmpKey.Value), TmpKey.Key, DotNetSupp.GenDouble.Maximum(TmpKey.Value));
							EntTrans.Commit();
						}
					}
				}
				else if (Operators.CompareString(KeyTxt, "Pair", false) == 0)
				{
					var PriOpt = new PromptEntityOptions("DS> Pick Primary Segment:");
					PriOpt.SetRejectMessage("\r\nSelect only line objects !!!");
					PriOpt.AddAllowedClass(typeof(Line), true);
					var PriRes = SupExtEditor.ActEdt().GetEntity(PriOpt);
					if (PriRes.Status == PromptStatus.OK)
					{
						var SecOpt = new PromptEntityOptions("DS> Pick Secondary Segment:");
						SecOpt.SetRejectMessage("\r\nSelect only line objects !!!");
						SecOpt.AddAllowedClass(typeof(Line), true);
						var SecRes = SupExtEditor.ActEdt().GetEntity(SecOpt);
						if (SecRes.Status == PromptStatus.OK)
						{
							using (var EntTrans = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
							{
								var Line1 = (Line) PriRes.ObjectId.GetObject(OpenMode.ForWrite);
								var Line2 = (Line) SecRes.ObjectId.GetObject(OpenMode.ForWrite);
								// Four endpoint-to-endpoint distances are compared, and the
								// largest pair gives the outermost ends. For Line1 (0,0)-(4,0) and
								// Line2 (6,0)-(10,0), Dist1=10, Dist2=2, Dist3=6 and Dist4=6, so
								// Line1 becomes (0,0)-(10,0).
								double Dist1 = SupExtMath.Distance(Line1.StartPoint, Line2.EndPoint, false);
								double Dist2 = SupExtMath.Distance(Line1.EndPoint, Line2.StartPoint, false);
								double Dist3 = SupExtMath.Distance(Line1.StartPoint, Line2.StartPoint, false);
								double Dist4 = SupExtMath.Distance(Line1.EndPoint, Line2.EndPoint, false);
								var TmpLst = new List<double>(new double[] {Dist1, Dist2, Dist3, Dist4});
								double MaxDist = DotNetSupp.GenDouble.Maximum(TmpLst);
								Point3d RefPt1, RefPt2;
								RefPt1 = default(Point3d);
								RefPt2 = default(Point3d);
								// When distances tie, the first matching test in the order Dist1
								// to Dist4 decides the endpoints.
								if (MaxDist.Equals(Dist1))
								{
									RefPt1 = Line1.StartPoint;
									RefPt2 = Line2.EndPoint;
								}
								else if (MaxDist.Equals(Dist2))
								{
									RefPt1 = Line1.EndPoint;
									RefPt2 = Line2.StartPoint;
								}
								else if (MaxDist.Equals(Dist3))
								{
									RefPt1 = Line1.StartPoint;
									RefPt2 = Line2.StartPoint;
								}
								else if (MaxDist.Equals(Dist4))
								{
									RefPt1 = Line1.EndPoint;
									RefPt2 = Line2.EndPoint;
								}

								// The primary line is kept and reshaped, so it keeps its own layer
								// and properties. The secondary line is erased.
								Line1.StartPoint = RefPt1;
								Line1.EndPoint = RefPt2;
								Line2.Erase();
								EntTrans.Commit();
							}
						}
					}
				}
			}
		}

		#endregion
		#region "Handle"

		public static void HandleCmds()
		{
			SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "");
			var RegKey = "ObjHndCmd";
			var KeyOpt = new PromptKeywordOptions("\r\nDS> Handle:");
			KeyOpt.Keywords.Add("Copy");
			KeyOpt.Keywords.Add("Erase");
			KeyOpt.Keywords.Add("Highlight");
			KeyOpt.Keywords.Add("List");
			KeyOpt.Keywords.Add("Obtain");
			KeyOpt.Keywords.Add("Swap");
			KeyOpt.Keywords.Add("Zoom");
			KeyOpt.Keywords.Default = Conversions.ToString(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "PriOpt", "Zoom"));
			var KeyRes = SupExtEditor.ActEdt().GetKeywords(KeyOpt);
			// Both an OK and a Keyword status are accepted as a valid choice.
			if (KeyRes.Status == PromptStatus.OK || KeyRes.Status == PromptStatus.Keyword)
			{
				DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "PriOpt", KeyRes.StringResult);
				string KeyTxt = KeyRes.StringResult;
				switch (KeyTxt)
				{
					case "Copy":
					{
						var SelOpt = new PromptSelectionOptions();
						SelOpt.MessageForAdding = "\nDS> Select Objects: ";
						var SelRes = SupExtEditor.ActEdt().GetSelection(SelOpt);
						if (SelRes.Status != PromptStatus.OK)
							break;
						var ObjTxt = new StringBuilder();
						foreach (ObjectId ObjPtr in SelRes.Value.GetObjectIds())
						{
							// Handles are written in hexadecimal, one per line, so the clipboard
							// text can be read back by Erase.
							ObjTxt.AppendLine(ObjPtr.Handle.Value.ToString("X"));
						}

						Clipboard.Clear();
						Clipboard.SetText(ObjTxt.ToString());
						break;
					}
					case "Erase":
					{
						if (!Clipboard.ContainsText())
							break;
						string ClipTxt = Clipboard.GetText();
						// The text is split on carriage returns only. Every piece after the first
						// still begins with the line feed that followed, and a trailing empty
						// piece remains. Each piece is passed to ObjMix2Oid as it stands, and
						// pieces that do not resolve to a valid id are skipped.
						var TmpLst = new List<string>(ClipTxt.Split(new char[] {'\r'}));
						if (TmpLst.Count <= 0)
							break;
						using (var EntTrans = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
						{
							foreach (string Txt in TmpLst)
							{
								var TmpPtr = SupExtObjectId.ObjMix2Oid(Txt);
								if (TmpPtr.IsValid)
									((Entity) TmpPtr.GetObject(OpenMode.ForWrite)).Erase();
							}

							EntTrans.Commit();
						}

						break;
					}
					case "Highlight":
					{
						var StrOpt = new PromptStringOptions("\r\nDS> Enter Handle:");
						var StrRes = SupExtEditor.ActEdt().GetString(StrOpt);
						if (StrRes.Status != PromptStatus.OK)
							break;
						// The typed text is converted to a single integer by GenStrings.ToInteger
						// and resolved to an object id through ObjMix2Oid.
						int TmpHndl = DotNetSupp.GenStrings.ToInteger(StrRes.StringResult);
						using (var EntTrans = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
						{
							var TmpPtr = SupExtObjectId.ObjMix2Oid(TmpHndl);
							// The "as Entity" cast makes ids of non-entity objects fall through
							// with no highlight.
							var TmpEnt = TmpPtr.IsValid ? TmpPtr.GetObject(OpenMode.ForRead) as Entity : null;
							if (TmpEnt != null)
								TmpEnt.Highlight();
							EntTrans.Commit();
						}

						break;
					}
					case "List":
					{
						var StrOpt = new PromptStringOptions("\r\nDS> Enter Handle:");
						var StrRes = SupExtEditor.ActEdt().GetString(StrOpt);
						if (StrRes.Status != PromptStatus.OK)
							break;
						// The echoed carriage returns frame the List output on the command line.
						SupExtEditor.EchoString(SupExtEditor.ActEdt(), "\r", true);
						int TmpHndl = DotNetSupp.GenStrings.ToInteger(StrRes.StringResult);
						using (var EntTrans = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
						{
							var TmpPtr = SupExtObjectId.ObjMix2Oid(TmpHndl);
							var TmpEnt = TmpPtr.IsValid ? TmpPtr.GetObject(OpenMode.ForRead) as Entity : null;
							if (TmpEnt != null)
								TmpEnt.List();
							EntTrans.Commit();
						}

						SupExtEditor.EchoString(SupExtEditor.ActEdt(), "\r", true);
						break;
					}
					case "Obtain":
					{
						var EntOpt = new PromptEntityOptions("\r\nDS> Select Object:");
						var EntRes = SupExtEditor.ActEdt().GetEntity(EntOpt);
						if (EntRes.Status != PromptStatus.OK)
							break;
						// Prints the picked object's handle in hexadecimal together with the text
						// form of its ObjectId.
						SupExtEditor.EchoString(SupExtEditor.ActEdt(), string.Format("\r\nDS> Handle: {0}, ObjectId: {1}", EntRes.ObjectId.Handle.Value.ToString("X"), SupExtObjectId.AsString(EntRes.ObjectId)), true);
						break;
					}
					case "Swap":
					{
						var FirstOpt = new PromptEntityOptions("\r\nDS> First Object:");
						var FirstRes = SupExtEditor.ActEdt().GetEntity(FirstOpt);
						if (FirstRes.Status != PromptStatus.OK)
							break;
						var SecondOpt = new PromptEntityOptions("\r\nDS> Second Object:");
						var SecondRes = SupExtEditor.ActEdt().GetEntity(SecondOpt);
						if (SecondRes.Status != PromptStatus.OK)
							break;
						// The handles are echoed before the swap, so they show the pre-swap
						// pairing.
						SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Handles: " + FirstRes.ObjectId.Handle.Value.ToString("X") + " <> " + SecondRes.ObjectId.Handle.Value.ToString("X"), true);
						using (var EntTrans = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
						{
							var TmpObj1 = (Entity) FirstRes.ObjectId.GetObject(OpenMode.ForWrite);
							var TmpObj2 = (Entity) SecondRes.ObjectId.GetObject(OpenMode.ForWrite);
							// SwapIdWith exchanges the identities of the two open entities, and
							// the change takes effect when the transaction commits.
							TmpObj1.SwapIdWith(TmpObj2.ObjectId, true, true);
							EntTrans.Commit();
						}

						break;
					}
					case "Zoom":
					{
						var StrOpt = new PromptStringOptions("\r\nDS> Enter Handles:");
						var StrRes = SupExtEditor.ActEdt().GetString(StrOpt);
						if (StrRes.Status != PromptStatus.OK)
							break;
						// Although the prompt asks for handles, the input is parsed as one
						// integer, so only one object is zoomed.
						int TmpHndl = DotNetSupp.GenStrings.ToInteger(StrRes.StringResult);
						using (var EntTrans = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
						{
							var TmpPtr = SupExtObjectId.ObjMix2Oid(TmpHndl);
							if (TmpPtr.IsValid)
							{
								try
								{
									var GeoExt = ((Entity) TmpPtr.GetObject(OpenMode.ForRead)).GeometricExtents;
									// The window is the entity's geometric extents, passed to
									// ZoomWindow with a 0.05 factor.
									SupExtEditor.ZoomWindow(SupExtEditor.ActEdt(), GeoExt.MinPoint, GeoExt.MaxPoint, 0.05f);
								}
								catch (InvalidCastException)
								{
									TmpPtr.GetObject(OpenMode.ForRead);
								}
							}

							EntTrans.Commit();
						}

						break;
					}
				}
			}
		}

		#endregion
		#region "HyperLaunch"

		public static void HyperLaunch()
		{
			// Entity Hyperlinked
			SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "");
			long Handle = 0L;
			var RefPnt = new GenTypeDef.PointXYZ();
			string KeyWrd = "";
			// PmtGetObject fills Handle with the picked object's handle, and the block runs only
			// when the pick succeeds.
			if (AcdApp.PmtGetObject("DS> Select Object: ", ref Handle, ref RefPnt, "*", ref KeyWrd))
			{
				var Dbs = IntelliCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database;
				using (var EntTrans = Dbs.TransactionManager.StartTransaction())
				{
					// The numeric handle is converted back to an ObjectId in the active document's
					// database.
					var ObjPtr = Dbs.GetObjectId(false, new Handle(Handle), 0);
					var ObjEnt = (Entity) EntTrans.GetObject(ObjPtr, OpenMode.ForWrite);
					if (ObjEnt.Hyperlinks.Count > 0)
					{
						foreach (HyperLink HypLink in ObjEnt.Hyperlinks)
						{
							string HypNm = HypLink.Name;
							// A relative hyperlink name is resolved against the drawing's full
							// file name before it is launched.
							if (GenSystem.IsRelativeName(HypLink.Name))
								HypNm = GenSystem.GetRelativeRev(SupExtEditor.FullName(SupExtEditor.ActEdt()), HypNm);
							SupExtEditor.ActEdt().WriteMessage("\nDS> [" + HypNm + "]");
							// Every hyperlink on the entity is handed to the operating system with
							// Process.Start.
							Process.Start(HypNm);
						}

						// Returning inside the using block disposes the transaction without a
						// commit, and no change was made to the entity.
						return;
					}
				}
			}
		}

		#endregion
		#region "LayerByMeth"

		public static void LayerByColor()
		{
			SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "");
			var SelObj = SupExtEditor.ActEdt().GetSelection();
			if (SelObj.Status == PromptStatus.OK)
			{
				var SelLst = new List<ObjectId>(SelObj.Value.GetObjectIds());
				var NamOpt = new PromptStringOptions("\r\nDS> Prefix (Enter for none):");
				var NamRes = SupExtEditor.ActEdt().GetString(NamOpt);
				if (NamRes.Status == PromptStatus.OK)
				{
					if (SupExtEditor.ValidName(SupExtEditor.ActEdt(), NamRes.StringResult))
					{
						// Start time for the elapsed seconds reported when processing ends.
						var StrTim = DateAndTime.Now;
						var TmpDic = new Dictionary<string, ObjectId>();
						SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Processing Objects ... ", false);
						DotNetSupp.GenSystem.DoEvents();
						using (var EntTrans = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
						{
							var LayObj = SupExtDatabase.ActDbs().LayerTableId;
							var LayTbl = (LayerTable) LayObj.GetObject(OpenMode.ForRead);
							// Existing layer names are mapped to their ids first, so each color
							// layer is created only once across the selection.
							foreach (ObjectId ObjPtr in LayTbl)
							{
								var LayDat = (LayerTableRecord) ObjPtr.GetObject(OpenMode.ForRead);
								TmpDic.Add(LayDat.Name, LayDat.ObjectId);
							}

							foreach (ObjectId ObjPtr in SelLst)
							{
								var EntDat = (Entity) EntTrans.GetObject(ObjPtr, OpenMode.ForWrite);
								// Color indices 0 (ByBlock) and 256 (ByLayer) carry no color of
								// their own, so those entities keep their layer.
								if (EntDat.ColorIndex == 0 || EntDat.ColorIndex == 256)
									continue;
								// The layer name is the prefix followed by the index padded to
								// three digits, so prefix "C" with index 7 gives "C007". An empty
								// prefix gives "007".
								string LayNam = NamRes.StringResult + EntDat.ColorIndex.ToString("000");
								if (!TmpDic.ContainsKey(LayNam))
								{
									var TmpDtb = SupExtDatabase.ActDbs();
									// A missing layer is created with the entity's color index and
									// cached in TmpDic for later entities of the same color.
									TmpDic.Add(LayNam, SupExtDatabase.LayerAdd(ref TmpDtb, LayNam, EntDat.ColorIndex));
								}

								EntDat.LayerId = TmpDic[LayNam];
								// Switching the entity to ByLayer keeps its visible color, which
								// now comes from the new layer.
								EntDat.ColorIndex = 256;
							}

							EntTrans.Commit();
						}

						SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Processing Objects ... " + DateAndTime.Now.Subtract(StrTim).TotalSeconds.ToString("0.0000 Seconds"), true);
						DotNetSupp.GenSystem.DoEvents();
					}
					else
						SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Invalid Character in Specified Prefix !!!", true);
				}
			}
		}

		public static void LayerByType()
		{
			SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "");
			var ObjSel = SupExtEditor.ActEdt().GetSelection();
			if (ObjSel.Status == PromptStatus.OK)
			{
				var StrTim = DateAndTime.Now;
				SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Processing Objects ... ", false);
				DotNetSupp.GenSystem.DoEvents();
				using (var EntTrans = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
				{
					// The layer table is opened for write because layers may be added inside the
					// loop.
					var LayTbl = (LayerTable) SupExtDatabase.ActDbs().LayerTableId.GetObject(OpenMode.ForWrite);
					foreach (ObjectId ObjPtr in ObjSel.Value.GetObjectIds())
					{
						// The DXF class name, such as "LINE", becomes the target layer name.
						string ObjSrt = ObjPtr.ObjectClass.DxfName;
						// The third argument opens the entity even when it sits on a locked layer,
						// so its layer can still be changed.
						var EntObj = (Entity) ObjPtr.GetObject(OpenMode.ForWrite, false, true);
						if (!LayTbl.Has(ObjSrt))
						{
							// A missing layer is added with default properties, and only its name
							// is set.
							using (var LayRec = new LayerTableRecord())
							{
								LayRec.Name = ObjSrt;
								LayTbl.Add(LayRec);
							}
						}

						// The layer is looked up by name in the table, which covers both new and
						// existing layers.
						EntObj.LayerId = LayTbl[ObjSrt];
					}

					EntTrans.Commit();
				}

				SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Processing Objects ... " + DateAndTime.Now.Subtract(StrTim).TotalSeconds.ToString("0.0000 Seconds"), true);
				DotNetSupp.GenSystem.DoEvents();
			}
		}

		#endregion
	}
}
