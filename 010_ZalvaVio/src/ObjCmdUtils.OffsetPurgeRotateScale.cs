/*
 * Implements six interactive drawing commands: offsetting curves twice, detaching external
 * references and erasing underlay and image definitions, rotating or scaling each selected entity
 * about a point taken from its own extents, realigning the rotation of annotation objects, and
 * scaling a selection between unit systems. Each command asks its questions in a fixed order and
 * stops silently at the first prompt that does not return the status it expects. Drawing changes
 * are made inside one transaction per command, and only a commit makes them stick. The methods
 * share no fields; the offset and rotate-options commands keep their last answers in the registry
 * under "ZalvaVio" and offer them as defaults on the next run.
 */
using IntelliCAD.ApplicationServices;
using IntelliCAD.EditorInput;
using Teigha.Geometry;
using Teigha.DatabaseServices;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using DotNetSupp;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Interaction = Microsoft.VisualBasic.Interaction;

namespace ZalvaVio
{
    public sealed partial class ObjCmdUtils
    {
        //------------------------------------------------
        // Double Offset Objects
        //------------------------------------------------
        public static void OffsetsDual()
        {
            SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "");
            SupExtEditor.ActEdt().WriteMessage("\nDS> Select Objects ...");

            // Group code 0 filters by entity type name, and the comma-separated list admits any of
            // these curve types, so the later cast to Curve is expected to succeed.
            List<TypedValue> typedValues = new List<TypedValue> { new TypedValue(0, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE") };
            SelectionFilter selectionFilter = new SelectionFilter(typedValues.ToArray());
            PromptSelectionResult promptSelectionResult = SupExtEditor.ActEdt().GetSelection(selectionFilter);
            if (promptSelectionResult.Status == PromptStatus.OK)
            {
                var promptDistanceOptions = new PromptDistanceOptions("\r\nDS> Offset Distance:");
                // RegGetValue returns an object, so the remembered distance is converted to
                // double; 10.0 is used when nothing has been stored yet.
                promptDistanceOptions.DefaultValue = Conversions.ToDouble(GenRegistry.RegGetValue("ZalvaVio", "ObjOfsTwo", "OffDis", 10.0));
                PromptDoubleResult promptDoubleResult = SupExtEditor.ActEdt().GetDistance(promptDistanceOptions);
                if (promptDoubleResult.Status == PromptStatus.OK)
                {
                    var promptKeywordOptions = new PromptKeywordOptions("\r\nDS> Offset Layer:");
                    promptKeywordOptions.Keywords.Add("Current");
                    promptKeywordOptions.Keywords.Add("Object");
                    // The remembered layer choice becomes the default keyword, falling back to
                    // "Object" on first use.
                    promptKeywordOptions.Keywords.Default = Conversions.ToString(GenRegistry.RegGetValue("ZalvaVio", "ObjOfsTwo", "OffLay", "Object"));
                    PromptResult promptResult = SupExtEditor.ActEdt().GetKeywords(promptKeywordOptions);
                    if (promptResult.Status == PromptStatus.OK)
                    {
                        var idList = new List<ObjectId>();
                        // The answers are saved only after all three prompts succeed, so
                        // cancelling part way leaves the previous defaults untouched.
                        GenRegistry.RegPutValue("ZalvaVio", "ObjOfsTwo", "OffDis", promptDoubleResult.Value);
                        GenRegistry.RegPutValue("ZalvaVio", "ObjOfsTwo", "OffLay", promptResult.StringResult);
                        using (var transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
                        {
                            foreach (var objectId in promptSelectionResult.Value.GetObjectIds())
                            {
                                // The "as" cast gives null for any object that is not a Curve, and
                                // such objects are skipped instead of throwing.
                                var curve = objectId.GetObject(OpenMode.ForRead) as Curve;
                                if (curve == null) continue;
                                // Each curve is offset twice, once with the "N" flag and once with
                                // "R", using the same distance and 0.0 as the last argument; the
                                // ids of the new objects from both calls are collected for the
                                // layer step below.
                                idList.AddRange(SupExtCurve.Offsets(curve, "N", promptDoubleResult.Value, 0.0));
                                idList.AddRange(SupExtCurve.Offsets(curve, "R", promptDoubleResult.Value, 0.0));
                            }
                            // CompareString with false is a case-sensitive comparison that returns
                            // 0 on a match. Only "Current" moves the new objects onto the current
                            // layer; with "Object" they keep the layer that Offsets gave them.
                            if (Operators.CompareString(promptResult.StringResult, "Current", false) == 0)
                            {
                                foreach (var objectId in idList)
                                {
                                    ((Entity)objectId.GetObject(OpenMode.ForWrite)).LayerId = SupExtDatabase.ActDbs().Clayer;
                                }
                            }
                            // Without this commit the transaction is disposed uncommitted and
                            // every offset made above is rolled back.
                            transaction.Commit();
                        }
                    }
                }
            }
        }

        //------------------------------------------------
        // Purge All XRefs
        //------------------------------------------------
        public static void PurgeExternals()
        {
            // Button2 makes "No" the default button, so pressing Enter cancels; only an explicit
            // "Yes" runs the purge.
            if (MessageBox.Show("The current drawing should be saved before continuing because\r\nthe actions of this command cannot be undone with UNDO !!!\r\n\r\nAre you sure you want to continue?", "ZalvaVio Strip Dependencies", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
            {
                var database = IntelliCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database;
                using (var transaction = database.TransactionManager.StartTransaction())
                {
                    // ObjectId.GetObject opens the block table through the top transaction started
                    // just above.
                    using (var blockTable = (BlockTable)database.BlockTableId.GetObject(OpenMode.ForRead))
                    {
                        foreach (ObjectId objectId in blockTable)
                        {
                            // Every block table record is opened for write, including records that
                            // are not references.
                            var blockTableRecord = (BlockTableRecord)transaction.GetObject(objectId, OpenMode.ForWrite);
                            // Both attached and overlay references are detached; ordinary blocks
                            // are left alone.
                            if (blockTableRecord.IsFromExternalReference || blockTableRecord.IsFromOverlayReference)
                            {
                                database.DetachXref(blockTableRecord.ObjectId);
                            }
                        }
                    }
                    DBDictionary namedObjects = (DBDictionary)transaction.GetObject(database.NamedObjectsDictionaryId, OpenMode.ForWrite);
                    // These named dictionaries hold the DGN, DWF and PDF underlay definitions and
                    // the raster image definitions.
                    List<string> dictionaryNames = new List<string>(new string[]
                    {
                "ACAD_DGNDEFINITIONS",
                "ACAD_DWFDEFINITIONS",
                "ACAD_PDFDEFINITIONS",
                "ACAD_IMAGE_DICT"
                    });

                    foreach (string dictionaryName in dictionaryNames)
                    {
                        // The Contains check keeps GetAt from failing on a dictionary that this
                        // drawing does not have.
                        if (namedObjects.Contains(dictionaryName))
                        {
                            ObjectId dictionaryId = namedObjects.GetAt(dictionaryName);
                            DBDictionary definitions = (DBDictionary)transaction.GetObject(dictionaryId, OpenMode.ForWrite);
                            using (var enumerator = definitions.GetEnumerator())
                            {
                                while (enumerator.MoveNext())
                                {
                                    DBDictionaryEntry entry = enumerator.Current;
                                    // Each definition is erased through late binding, so the call
                                    // works on whatever object type the entry holds as long as it
                                    // has a parameterless Erase; the final true tells LateCall to
                                    // ignore any return value.
                                    NewLateBinding.LateCall(transaction.GetObject(entry.Value, OpenMode.ForWrite), null, "Erase", new object[0], null, null, null, true);
                                }
                            }
                            // Once its entries are erased, the container dictionary itself is
                            // erased as well.
                            definitions.Erase();
                        }
                    }
                    transaction.Commit();
                }
                // The regen runs after the commit so the display drops the detached references and
                // erased definitions.
                SupExtEditor.ActEdt().Regen();
            }
        }

        //------------------------------------------------
        // Rotate Objects At Middle Point
        //------------------------------------------------
        public static void RotateMiddle()
        {
            SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "");
            SupExtEditor.ActEdt().WriteMessage("\nDS> Select Objects ...");

            // The "*" pattern matches every entity type, so the filter admits the whole selection.
            List<TypedValue> typedValues = new List<TypedValue> { new TypedValue(0, "*") };
            SelectionFilter selectionFilter = new SelectionFilter(typedValues.ToArray());
            PromptSelectionResult promptSelectionResult = SupExtEditor.ActEdt().GetSelection(selectionFilter);
            if (promptSelectionResult.Status == PromptStatus.OK)
            {
                var promptDoubleOptions = new PromptDoubleOptions("\r\nDS> Rotation Angle:");
                // The angle is read as a plain number and passed through GenDouble.ToRadians
                // below, instead of going through an angle prompt.
                PromptDoubleResult promptDoubleResult = SupExtEditor.ActEdt().GetDouble(promptDoubleOptions);
                if (promptDoubleResult.Status == PromptStatus.OK)
                {
                    // Only an exact 0.0 is skipped; any other value, however small, still
                    // transforms every object.
                    if (!promptDoubleResult.Value.Equals(0.0))
                    {
                        using (var transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
                        {
                            foreach (var objectId in promptSelectionResult.Value.GetObjectIds())
                            {
                                var entity = (Entity)objectId.GetObject(OpenMode.ForWrite);
                                // The pivot comes from each entity's own extents, so every object
                                // turns in place instead of around a shared point. Taking that
                                // point as the box midpoint, a line from (0,0) to (10,0) turned 90
                                // degrees pivots at (5,0) and ends up from (5,-5) to (5,5).
                                var center = SupExtExtents3d.Center(entity.GeometricExtents);
                                // The +Z axis makes this a turn in the XY plane, counterclockwise
                                // for a positive angle.
                                entity.TransformBy(Matrix3d.Rotation(GenDouble.ToRadians(promptDoubleResult.Value), new Vector3d(0.0, 0.0, 1.0), center));
                            }
                            transaction.Commit();
                        }
                    }
                    else
                    {
                        SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Nothing To Do, Zero Rotation Angle !!!", true);
                    }
                }
            }
        }

        //------------------------------------------------
        // Rotate Objects Options
        //------------------------------------------------
        public static void RotateOptions()
        {
            SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "");
            // One registry value name is shared by the default lookup and the save after the
            // prompt.
            string opt = "ObjRotOpt";
            string value = Conversions.ToString(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", opt, "Twisthorz"));

            Conversions.ToString(NewLateBinding.LateGet(IntelliCAD.ApplicationServices.Core.Application.GetSystemVariable("CTAB"), null, "ToUpper", new object[0], null, null, null));
            Conversions.ToInteger(IntelliCAD.ApplicationServices.Core.Application.GetSystemVariable("TILEMODE"));

            // Ask For Rotation Option
            PromptKeywordOptions promptKeywordOptions = new PromptKeywordOptions("\r\nDS> Option: ");
            promptKeywordOptions.Keywords.Add("Absolute");
            promptKeywordOptions.Keywords.Add("Horizontal");
            promptKeywordOptions.Keywords.Add("Relative");
            promptKeywordOptions.Keywords.Add("Twisthorz");
            promptKeywordOptions.Keywords.Default = Conversions.ToString(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", opt, "Twisthorz"));
            promptKeywordOptions.AllowNone = true;
            PromptResult promptResult = SupExtEditor.ActEdt().GetKeywords(promptKeywordOptions);
            // Only OK or Keyword continues; any other status ends the command without saving the
            // choice.
            if ((promptResult.Status == PromptStatus.OK) || (promptResult.Status == PromptStatus.Keyword))
            {
                GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", opt, promptResult.StringResult);
                // NaN marks "no target yet": if an angle prompt below is cancelled, rotation stays
                // NaN and the selection step is skipped.
                double rotation = double.NaN;
                double angle = double.NaN;
                double rotvalue = 0.0;
                // Only the first letter is kept, and later code checks it only for "R" to choose
                // the relative formulas.
                string rotopt = promptResult.StringResult.Substring(0, 1);
                string stringResult = promptResult.StringResult;
                // Absolute is handled in the else branch. A choice matching none of the three
                // names in this branch leaves rotation as NaN.
                if (Operators.CompareString(stringResult, "Absolute", false) != 0)
                {
                    if (Operators.CompareString(stringResult, "Horizontal", false) == 0)
                    {
                        rotation = 0.0;
                    }
                    else if (Operators.CompareString(stringResult, "Relative", false) == 0)
                    {
                        var promptAngleOptions = new PromptAngleOptions("\r\nDS> Relative Angle: ");
                        PromptDoubleResult promptDoubleResult = SupExtEditor.ActEdt().GetAngle(promptAngleOptions);
                        if (promptDoubleResult.Status == PromptStatus.OK)
                        {
                            angle = promptDoubleResult.Value;
                            // In relative mode rotation is set to 0.0 only so that the NaN check
                            // passes; the amount actually applied comes from angle.
                            rotation = 0.0;
                        }
                    }
                    else if (Operators.CompareString(stringResult, "Twisthorz", false) == 0)
                    {
                        // GetSystemVariable returns an object, so the subtraction is late bound.
                        // For example, a view twist of pi/6 (30 degrees) gives 2*pi - pi/6 =
                        // 11*pi/6, i.e. 330 degrees.
                        rotation = Conversions.ToDouble(Operators.SubtractObject(Math.PI * 2.0, IntelliCAD.ApplicationServices.Core.Application.GetSystemVariable("VIEWTWIST")));
                    }
                }
                else
                {
                    var promptAngleOptions = new PromptAngleOptions("\r\nDS> Absolute Angle: ");
                    // 0.0 is offered as the default absolute angle.
                    promptAngleOptions.DefaultValue = 0.0;
                    PromptDoubleResult promptDoubleResult = SupExtEditor.ActEdt().GetAngle(promptAngleOptions);
                    if (promptDoubleResult.Status == PromptStatus.OK)
                    {
                        rotation = promptDoubleResult.Value;
                    }
                }
                if (!double.IsNaN(rotation))
                {
                    // INSERT selects block references; the remaining names cover dimensions, text,
                    // mtext and multileaders.
                    List<TypedValue> typedValues = new List<TypedValue> { new TypedValue(0, "DIMENSION,INSERT,MTEXT,MULTILEADER,TEXT") };
                    SelectionFilter selectionFilter = new SelectionFilter(typedValues.ToArray());
                    PromptSelectionResult promptSelectionResult = SupExtEditor.ActEdt().GetSelection(selectionFilter);
                    if (promptSelectionResult.Status == PromptStatus.OK)
                    {
                        using (var transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
                        {
                            foreach (var objectId in promptSelectionResult.Value.GetObjectIds())
                            {
                                // Objects are dispatched on their runtime class name with a
                                // case-sensitive exact match, except for dimensions, which are
                                // matched by suffix further down.
                                if (Operators.CompareString(objectId.ObjectClass.Name, "AcDbBlockReference", false) == 0)
                                {
                                    using (var block = (BlockReference)objectId.GetObject(OpenMode.ForWrite))
                                    {
                                        // Outside relative mode the block turns by the difference
                                        // needed to reach the target: a block at 30 degrees with a
                                        // target of 0 turns by -30 degrees. In relative mode it
                                        // turns by angle. The turn is a transform about the
                                        // insertion point, not a change to the Rotation property.
                                        rotvalue = Conversions.ToDouble(Interaction.IIf(Operators.CompareString(rotopt, "R", false) == 0, angle, rotation - block.Rotation));
                                        block.TransformBy(Matrix3d.Rotation(rotvalue, new Vector3d(0.0, 0.0, 1.0), block.Position));
                                    }
                                }
                                else if (Operators.CompareString(objectId.ObjectClass.Name, "AcDbText", false) == 0)
                                {
                                    using (var dbText = (DBText)objectId.GetObject(OpenMode.ForWrite))
                                    {
                                        // Text gets its rotation set directly; in relative mode
                                        // angle is subtracted from the current value, so text at
                                        // 45 degrees with an angle of 15 degrees ends at 30
                                        // degrees.
                                        rotvalue = Conversions.ToDouble(Interaction.IIf(Operators.CompareString(rotopt, "R", false) == 0, dbText.Rotation - angle, rotation));
                                        dbText.Rotation = rotvalue;
                                    }
                                }
                                else if (Operators.CompareString(objectId.ObjectClass.Name, "AcDbMLeader", false) == 0)
                                {
                                    using (var mleader = (MLeader)objectId.GetObject(OpenMode.ForWrite))
                                    {
                                        // The leader's MText is read, its rotation changed, and
                                        // the object assigned back to the leader.
                                        using (var leaderText = mleader.MText)
                                        {
                                            rotvalue = Conversions.ToDouble(Interaction.IIf(Operators.CompareString(rotopt, "R", false) == 0, leaderText.Rotation - angle, rotation));
                                            leaderText.Rotation = rotvalue;
                                            mleader.MText = leaderText;
                                        }
                                    }
                                }
                                else if (Operators.CompareString(objectId.ObjectClass.Name, "AcDbMText", false) == 0)
                                {
                                    using (var mtext = (MText)objectId.GetObject(OpenMode.ForWrite))
                                    {
                                        // Mtext uses the same formulas as single-line text.
                                        rotvalue = Conversions.ToDouble(Interaction.IIf(Operators.CompareString(rotopt, "R", false) == 0, mtext.Rotation - angle, rotation));
                                        mtext.Rotation = rotvalue;
                                    }
                                }
                                else if (objectId.ObjectClass.Name.EndsWith("Dimension"))
                                {
                                    using (var dimension = (Dimension)objectId.GetObject(OpenMode.ForWrite))
                                    {
                                        rotvalue = Conversions.ToDouble(Interaction.IIf(Operators.CompareString(rotopt, "R", false) == 0, dimension.TextRotation - angle, rotation));
                                        dimension.TextRotation = rotvalue;
                                    }
                                }
                                else
                                {
                                    // Unsupported types only produce a message and are skipped;
                                    // the transaction still commits the changes made to the other
                                    // objects.
                                    SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Object: " + objectId.ObjectClass.Name + " Currently Unsupported ... Contact AlreMex !", true);
                                }
                            }
                            transaction.Commit();
                        }
                    }
                }
            }
        }

        //------------------------------------------------
        // Scale Objects At Middle Point
        //------------------------------------------------
        public static void ScaleMiddle()
        {
            SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "");
            SupExtEditor.ActEdt().WriteMessage("\nDS> Select Objects ...");

            List<TypedValue> typedValues = new List<TypedValue> { new TypedValue(0, "*") };
            SelectionFilter selectionFilter = new SelectionFilter(typedValues.ToArray());
            PromptSelectionResult promptSelectionResult = SupExtEditor.ActEdt().GetSelection(selectionFilter);
            if (promptSelectionResult.Status == PromptStatus.OK)
            {
                var promptDoubleOptions = new PromptDoubleOptions("\r\nDS> Scale Factor:");
                PromptDoubleResult promptDoubleResult = SupExtEditor.ActEdt().GetDouble(promptDoubleOptions);
                if (promptDoubleResult.Status == PromptStatus.OK)
                {
                    // Only an exact 1.0 is rejected; zero and negative factors are passed on to
                    // the scaling matrix unchanged.
                    if (!promptDoubleResult.Value.Equals(1.0))
                    {
                        using (var transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
                        {
                            foreach (var objectId in promptSelectionResult.Value.GetObjectIds())
                            {
                                var entity = (Entity)objectId.GetObject(OpenMode.ForWrite);
                                // Each entity scales about a point taken from its own extents.
                                // With a factor of 2 and the box midpoint as that point, a line
                                // from (0,0) to (10,0) becomes (-5,0) to (15,0).
                                var center = SupExtExtents3d.Center(entity.GeometricExtents);
                                entity.TransformBy(Matrix3d.Scaling(promptDoubleResult.Value, center));
                            }
                            transaction.Commit();
                        }
                    }
                    else
                    {
                        SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Nothing To Do, Scale Factor One !!!", true);
                    }
                }
            }
        }

        //------------------------------------------------
        // Scale Objects Between Unit Types
        //------------------------------------------------
        public static void ScaleUnits()
        {
            SupExtEditor.ShowTextScreen(SupExtEditor.ActEdt());
            // Lists each unit code with its name so the user can pick numbers at the two prompts;
            // the code is formatted by GenStrings.RightChars with a width argument of 3 and space
            // fill.
            foreach (int unitCode in SupExtUnits.UnitList())
            {
                SupExtEditor.EchoString(SupExtEditor.ActEdt(), GenStrings.RightChars(unitCode.ToString(), 3, " ") + ". " + SupExtUnits.UnitName((SupExtUnits.UnitEnum)unitCode), true);
            }

            var currentUnitsOptions = new PromptIntegerOptions("DS> Current Units:");
            // Both prompts default to the drawing's insertion units, so accepting both defaults
            // gives a factor of 1.0 and the command stops.
            currentUnitsOptions.DefaultValue = SupExtEditor.InsUnits(SupExtEditor.ActEdt());
            PromptIntegerResult currentUnitsResult = SupExtEditor.ActEdt().GetInteger(currentUnitsOptions);
            if (currentUnitsResult.Status == PromptStatus.OK)
            {
                var targetUnitsOptions = new PromptIntegerOptions("DS> Target Units:");
                targetUnitsOptions.DefaultValue = SupExtEditor.InsUnits(SupExtEditor.ActEdt());
                PromptIntegerResult targetUnitsResult = SupExtEditor.ActEdt().GetInteger(targetUnitsOptions);
                if (targetUnitsResult.Status == PromptStatus.OK)
                {
                    // The two typed codes go to UnitScale unchecked; this method does not compare
                    // them with the listed codes.
                    double scaleFactor = SupExtUnits.UnitScale(currentUnitsResult.Value, targetUnitsResult.Value);
                    if (!scaleFactor.Equals(1.0))
                    {
                        SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Resulting Scale Factor: " + scaleFactor.ToString(), true);
                        // This selection has no filter, so any entity type can be scaled.
                        PromptSelectionResult promptSelectionResult = SupExtEditor.ActEdt().GetSelection();

                        if (promptSelectionResult.Status == PromptStatus.OK)
                        {
                            var promptPointOptions = new PromptPointOptions("\r\nDS> Base Point <0.0,0.0,0.0>:");
                            ((PromptCornerOptions)promptPointOptions).AllowNone = true;
                            // AllowNone lets the user press Enter at this prompt, and the None
                            // status is accepted below along with OK; the prompt text shows 0,0,0
                            // as the base in that case.
                            PromptPointResult promptPointResult = SupExtEditor.ActEdt().GetPoint(promptPointOptions);
                            if (((promptPointResult.Status == PromptStatus.OK) || (promptPointResult.Status == PromptStatus.None)))
                            {
                                using (var transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction())
                                {
                                    // Unlike the middle-point commands, every entity scales about
                                    // one shared base point, so the selection keeps its layout.
                                    foreach (var objectId in promptSelectionResult.Value.GetObjectIds())
                                    {
                                        ((Entity)transaction.GetObject(objectId, OpenMode.ForWrite, false, true)).TransformBy(Matrix3d.Scaling(scaleFactor, promptPointResult.Value));
                                    }
                                    // The commit writes all the scaled entities at once; if
                                    // anything throws before it, the whole scale is rolled back.
                                    transaction.Commit();
                                }
                            }
                        }
                    }
                    else
                    {
                        SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Resulting Scale Factor is 1.0, Aborting", true);
                    }
                }
            }
        }
    }
}
