# Stand-in for the dentex_yolov8s.onnx model (not the original model): a small ONNX graph of the same
# interface that RapportIA.AnalyserRadio reads. Input "images" float32 [1,3,640,640] (RGB in [0,1]);
# output "output0" float32 [1,8,400] = raw YOLOv8 rows cx, cy, w, h (640-pixel units) and the scores of
# Impacted, Caries, Periapical Lesion, Deep Caries for a 20x20 grid of 32-pixel cells.
# A cell scores 2 x (its mean brightness - the image mean), kept only where it is the brightest of its
# 3x3 neighbours; the class follows that contrast (0.10 Caries, 0.25 Deep Caries, 0.40 Periapical
# Lesion, 0.55 Impacted); its box is the 96-pixel square around the cell. A plain image gives no score.
# Usage: /usr/bin/python3 make_model.py EXE_FOLDER   (Debian python3-onnx, python3-numpy)
# writes EXE_FOLDER/IA/dentex_yolov8s.onnx, and a copy named "IA\dentex_yolov8s.onnx": Mono (MONO_IOMAP)
# finds the first, then hands the path with its backslash to the native onnxruntime, which opens the second.
import os, shutil, sys
import numpy as np
import onnx
from onnx import helper as h, numpy_helper, TensorProto

N = 20                      # cells per side
CELL = 640 // N
centres = (np.arange(N, dtype=np.float32) + 0.5) * CELL
cy, cx = np.meshgrid(centres, centres, indexing="ij")
boxes = np.stack([cx.ravel(), cy.ravel(), np.full(N * N, 3 * CELL), np.full(N * N, 3 * CELL)])
#                      Impacted Caries Periapical Deep
lo = np.array([0.55, 0.10, 0.40, 0.25], np.float32).reshape(1, 4, 1)
hi = np.array([9.00, 0.25, 0.55, 0.40], np.float32).reshape(1, 4, 1)
ramp = (np.arange(N * N, dtype=np.float32) * 1e-7).reshape(1, 1, N, N)   # breaks ties between equal cells

consts = {"boxes": boxes.reshape(1, 4, N * N).astype(np.float32), "lo": lo, "hi": hi, "ramp": ramp,
          "two": np.float32(2), "zero": np.float32(0), "one": np.float32(1),
          "flat": np.array([1, 1, N * N], np.int64)}
nodes = [
    h.make_node("ReduceMean", ["images"], ["gray"], axes=[1], keepdims=1),
    h.make_node("AveragePool", ["gray"], ["cells"], kernel_shape=[CELL, CELL], strides=[CELL, CELL]),
    h.make_node("ReduceMean", ["gray"], ["mean"], axes=[2, 3], keepdims=1),
    h.make_node("Sub", ["cells", "mean"], ["d0"]),
    h.make_node("Add", ["d0", "ramp"], ["d"]),
    h.make_node("MaxPool", ["d"], ["dmax"], kernel_shape=[3, 3], pads=[1, 1, 1, 1]),
    h.make_node("Equal", ["d", "dmax"], ["peakb"]),
    h.make_node("Cast", ["peakb"], ["peak"], to=TensorProto.FLOAT),
    h.make_node("Mul", ["d", "two"], ["d2"]),
    h.make_node("Clip", ["d2", "zero", "one"], ["s0"]),
    h.make_node("Mul", ["s0", "peak"], ["s1"]),
    h.make_node("Reshape", ["s1", "flat"], ["s"]),
    h.make_node("Reshape", ["d", "flat"], ["dflat"]),
    h.make_node("Greater", ["dflat", "lo"], ["above_lo_b"]),
    h.make_node("Greater", ["dflat", "hi"], ["above_hi_b"]),
    h.make_node("Cast", ["above_lo_b"], ["above_lo"], to=TensorProto.FLOAT),
    h.make_node("Cast", ["above_hi_b"], ["above_hi"], to=TensorProto.FLOAT),
    h.make_node("Sub", ["above_lo", "above_hi"], ["band"]),
    h.make_node("Mul", ["band", "s"], ["scores"]),
    h.make_node("Concat", ["boxes", "scores"], ["output0"], axis=1),
]
graph = h.make_graph(
    nodes, "dentex_stand_in",
    [h.make_tensor_value_info("images", TensorProto.FLOAT, [1, 3, 640, 640])],
    [h.make_tensor_value_info("output0", TensorProto.FLOAT, [1, 8, N * N])],
    [numpy_helper.from_array(np.asarray(v), k) for k, v in consts.items()])
model = h.make_model(graph, opset_imports=[h.make_opsetid("", 13)], producer_name="make_model.py")
model.ir_version = 7
onnx.checker.check_model(model, full_check=True)
os.makedirs(os.path.join(sys.argv[1], "IA"), exist_ok=True)
onnx.save(model, os.path.join(sys.argv[1], "IA", "dentex_yolov8s.onnx"))
shutil.copyfile(os.path.join(sys.argv[1], "IA", "dentex_yolov8s.onnx"), os.path.join(sys.argv[1], "IA\\dentex_yolov8s.onnx"))
