/*
 * Builds two protobuf-net type models, one for tables and one for document types, once per
 * singleton. Each model is created, given its types and compiled in place. AddType registers a
 * type with only its ObjectTypeMember members, numbered in Version order and then by name. It also
 * registers serialization callbacks and any SubTypeAttribute subtypes, whose field numbers are
 * 100, 200 and so on; each subtype is added recursively. A second CreateModel overload instead
 * scans the executing assembly for ObjectType-marked types that match a scenario.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using KCD=Galtarix.CEBPM.DataLayer.Common;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using ProtoBuf.Meta;
using System.Runtime.Serialization;


namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
  /// <summary>
  ///   Creates serialization and deserialization models, from types in core assembly.
  /// </summary>
  public class SerializationModels : KCD.Singleton<SerializationModels>
  {
    protected static readonly Logger Logger = Logger.GetAssemblyLogger<SerializationModels>();

    /// <summary>
    /// Metadata lock timeout in milliseconds: 300000 is five minutes.
    /// </summary>
    protected const int ModelTimeout = 300000;

    /// <summary>
    /// Both models are built by these initializers when the singleton is constructed, so the first
    /// Instance access pays for building and compiling both.
    /// </summary>
    public RuntimeTypeModel TableModel { get; } = CreateTableDocumentModel();

    public RuntimeTypeModel DocumentTypeModel { get; } = CreateDocumentTypeModel();

    private SerializationModels()
    {
    }

    private static RuntimeTypeModel CreateTableDocumentModel()
    {
      return CreateModel(model =>
      {
        AddType(model, typeof(Table), SerializationScenario.Document);
        AddType(model, typeof(TableColumn), SerializationScenario.Document);
        AddType(model, typeof(TableCell), SerializationScenario.Document);
        AddType(model, typeof(PageRectangle), SerializationScenario.Document);
      });
    }

    private static RuntimeTypeModel CreateDocumentTypeModel()
    {
      return CreateModel(model =>
      {
        AddType(model, typeof(DocumentTypeHolder), SerializationScenario.Document);
        AddType(model, typeof(DocumentTypeEntity), SerializationScenario.Document);
        AddType(model, typeof(DocumentGroupInfo), SerializationScenario.Document);
        AddType(model, typeof(DocumentTypeVariantIdentity), SerializationScenario.Document);
        AddType(model, typeof(PropertyBag), SerializationScenario.All);
      });
    }

    private static RuntimeTypeModel CreateModel(Action<RuntimeTypeModel> addTypes)
    {
      var model = TypeModel.Create();

      model.MetadataTimeoutMilliseconds = ModelTimeout;

      addTypes(model);

      // Compiled only after addTypes has registered every type and member.
      model.CompileInPlace();

      return model;
    }

    private static void CreateModel(RuntimeTypeModel model, SerializationScenario scenario)
    {
      using (Logger.StartNewActivity("SerializationModels.CreateModel(scenario, scenario: {0})", scenario))
      {
        var types = Assembly.GetExecutingAssembly().GetTypes().ToList();

        // Sorted by full name so types are added in the same order on every run, whatever order
        // reflection returns them in.
        types.Sort((t1, t2) => String.Compare(t1.FullName, t2.FullName, StringComparison.Ordinal));

        foreach (var t in types)
        {
          if (IsMatchingModel(GetAttributes<ObjectTypeAttribute>(t), scenario))
            AddType(model, t, scenario);
        }
      }
    }

    /// <summary>
    ///   Adds a new type to a model.
    /// </summary>
    internal static void AddType(RuntimeTypeModel model, Type type, SerializationScenario scenario,
      bool inherited = false, int memberIndex = 0)
    {
      using (Logger.StartNewActivity("AbstractSerializer.AddType(type: {0}, scenario: {1}, inherited: {2}, memberIndex: {3})",
        type.Name, scenario, inherited, memberIndex))
      {
        // Passing false disables protobuf-net's default member inference, so only the members
        // added explicitly below are serialized.
        var objectType = model.Add(type, false);

        AddMembers(objectType, type, scenario, memberIndex, inherited);
        AddCallback(type, objectType);
        AddSubTypes(model, type, scenario, objectType);
      }
    }

    private static List<TK> GetAttributes<TK>(Type currentsType) where TK : Attribute
    {
      return currentsType.GetCustomAttributes(typeof(TK), true).Cast<TK>().ToList();
    }

    private static bool IsMatchingModel<TK>(IList<TK> attributes, SerializationScenario scenario) where TK : IObjectTypeAttribute
    {
      if (!attributes.Any()) return false;

      // Only the first attribute counts, and every bit of scenario must be set in Models. For
      // example, Models = A|B matches scenario A, but Models = A does not match A|B.
      return (attributes.First().Models & scenario) == scenario;
    }

    private static void AddSubTypes(RuntimeTypeModel model, Type type, SerializationScenario scenario, MetaType objectType)
    {
      var subTypeAttributes = GetAttributes<SubTypeAttribute>(type);
      if (subTypeAttributes.Any())
      {
        // Sorted by subtype full name, so subtype numbers do not depend on attribute order.
        subTypeAttributes.Sort((a1, a2) => String.Compare(a1.Type.FullName, a2.Type.FullName, StringComparison.Ordinal));

        int i = 0;
        foreach (var subTypeAttribute in subTypeAttributes)
        {
          // The counter advances before the scenario check. The first sorted subtype gets 100 and
          // the second 200, even when the first is skipped, so skipped subtypes leave gaps.
          var itemNumber = ++i * 100;

          if (IsMatchingModel(new[] { subTypeAttribute }, scenario))
          {
            var subType = subTypeAttribute.Type;

            objectType.AddSubType(itemNumber, subType);
            Logger.LogInfo("Add subtype {0} for type {1} to scenario", subType.Name, type.Name);

            // The subtype's members are numbered on from itemNumber, so under 100 they start at
            // 101. Passing inherited as true limits it to the members it declares itself.
            AddType(model, subType, scenario, true, itemNumber);
          }
        }
      }
    }

    private static void AddCallback(Type type, MetaType objectType)
    {
      var onDeserialized = GetSerializationCallback<OnDeserializedAttribute>(type);
      var onDeserializing = GetSerializationCallback<OnDeserializingAttribute>(type);
      var onSerialized = GetSerializationCallback<OnSerializedAttribute>(type);
      var onSerializing = GetSerializationCallback<OnSerializingAttribute>(type);

      objectType.SetCallbacks(onSerializing, onSerialized, onDeserializing, onDeserialized);
    }

    private static MethodInfo GetSerializationCallback<TAttribute>(Type type)
    {
      // Only non-public instance methods are searched. The first one carrying the attribute is
      // used, or null when there is none.
      return type.GetMethods(BindingFlags.NonPublic | BindingFlags.Instance).FirstOrDefault(
        m => m.GetCustomAttributes(typeof(TAttribute), false).Length > 0);
    }

    private static void AddMembers(MetaType objectType, Type type, SerializationScenario scenario, int memberIndex,
      bool inherited)
    {
      var bindingFlags = BindingFlags.Instance;
      // For subtypes, DeclaredOnly keeps base members from being registered a second time.
      // Otherwise OR-ing the value with itself leaves it as Instance.
      bindingFlags |= inherited ? BindingFlags.DeclaredOnly : bindingFlags;

      var members = new List<MemberInfo>();
      // Non-public fields come first, then non-public properties, then public properties, each
      // group sorted by name; public fields are never collected.
      members.AddRange(SortMembers(type.GetFields(BindingFlags.NonPublic | bindingFlags)));
      members.AddRange(SortMembers(type.GetProperties(BindingFlags.NonPublic | bindingFlags)));
      members.AddRange(SortMembers(type.GetProperties(BindingFlags.Public | bindingFlags)));

      // OrderBy is stable, so the group and name order holds within one Version. For example,
      // fields a and b at Version 1 and property c at Version 2 get numbers 1, 2 and 3, while a at
      // Version 2 would move after c.
      var similar = members
        .Select(m => new { MemberInfo = m, Attributes = m.GetCustomAttributes(typeof(ObjectTypeMemberAttribute), true) })
        .Where(m => m.Attributes.Any())
        .OrderBy(m => ((ObjectTypeMemberAttribute)m.Attributes.GetValue(0)).Version);

      foreach (var m in similar.ToList())
      {
        AddMember(objectType, type, ref memberIndex, m.MemberInfo, m.Attributes.GetValue(0)
          as ObjectTypeMemberAttribute);
      }
    }

    private static IEnumerable<MemberInfo> SortMembers(IEnumerable<MemberInfo> members)
    {
      var memberList = members.ToList();
      memberList.Sort((m1, m2) => String.Compare(m1.Name, m2.Name, StringComparison.Ordinal));

      return memberList;
    }

    private static void AddMember(MetaType objectType, Type type, ref int memberIndex, MemberInfo member,
      ObjectTypeMemberAttribute attribute)
    {
      // Pre-increment: starting from 0, the first member gets field number 1. The ref lets the
      // caller continue from the last number used.
      objectType.Add(++memberIndex, member.Name);

      if (attribute.AsReferance)
      {
        // The indexer looks up the member by the field number just assigned.
        objectType[memberIndex].AsReference = true;
      }
    }
  }
}
